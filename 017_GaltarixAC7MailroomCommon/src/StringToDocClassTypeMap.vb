Imports System

''' <summary>
''' Explicitly defines a string to enumeration type map
''' </summary>
Public Enum StringToDocClassTypeMap
    ''' <summary>
    ''' The members have no explicit values, so MapDocClass is 0, MapFolderClass 1 and None 2,
    ''' and reordering them changes those values.
    ''' </summary>
    MapDocClass
    MapFolderClass
    None
End Enum 'StringToDocClassTypeMap
