' Defines the database type and wildcard position enumerations as Short values.
Option Explicit On 
Option Strict On

Public Module Main
	Public Enum enumDatabaseType As Short
		Microsoft = 0
		Oracle = 1
	End Enum

	Public Enum enumWildcard As Short
		WCNone = 0
		WCFirst = 1
		WCLast = 2
		WCFirstLast = 3
	End Enum


End Module
