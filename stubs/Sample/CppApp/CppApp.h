#pragma once

class Greeter
{
public:
	const TCHAR* Hello();
	const TCHAR* Bye();
};
