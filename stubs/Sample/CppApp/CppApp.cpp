// CppApp.cpp : Defines the entry point for the console application.
//

#include "stdafx.h"
#include "CppApp.h"

const TCHAR* Greeter::Hello()
{
	return _T("Hello from C++.");
}

const TCHAR* Greeter::Bye()
{
	return _T("Goodbye.");
}

int _tmain(int argc, _TCHAR* argv[])
{
	Greeter g;
	std::cout << g.Hello() << std::endl << g.Bye() << std::endl;
	return 0;
}
