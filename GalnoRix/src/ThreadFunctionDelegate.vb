''' <summary>
''' Compendium Worker Thread
''' </summary>
Public Delegate Sub ThreadFunctionDelegate()
