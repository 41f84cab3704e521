// MlString.cpp: ML_STRING, declared in MlString.h.
#include "stdafx.h"
#include "MlString.h"

using namespace System;
using namespace System::Reflection;
using namespace System::Resources;

String* ML_STRING(int StringID, String* Text)
{
    Assembly* a = Assembly::GetExecutingAssembly();
    ResourceManager* rm = new ResourceManager(String::Concat(a->GetName()->Name, S".MultiLang"), a);
    return rm->GetString(StringID.ToString());
}
