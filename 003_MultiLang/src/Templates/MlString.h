// MlString.h: ML_STRING(id, text) gives string id from the "<assembly>.MultiLang" resources for
// the current UI culture. As in the VB module, text is not used.
#pragma once
#using <mscorlib.dll>

System::String* ML_STRING(int StringID, System::String* Text);
