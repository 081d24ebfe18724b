' Declares an empty class with no fields, properties or methods.
Option Explicit On

Public Class ACSamplePage

End Class
