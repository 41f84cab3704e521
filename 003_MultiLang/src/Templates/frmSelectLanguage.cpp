// frmSelectLanguage.cpp: the form is all in frmSelectLanguage.h.
#include "stdafx.h"
#include "frmSelectLanguage.h"
