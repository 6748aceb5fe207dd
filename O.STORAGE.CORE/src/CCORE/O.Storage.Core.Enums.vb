' Integer-backed enums: a two-value action and a four-value file answer.
Namespace CCORE
Public Enum enmAction
	Upload = 0
	Download = 1
End Enum

Public Enum enmFileAnswer
	Same = 0
	NewerDatabase = 1
	NewerFile = 2
	None = 3
End Enum
End Namespace
