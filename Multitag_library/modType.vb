' Declares a read/write operation enum and a password record with key character and description.
Imports System.Runtime.InteropServices

Public Enum Operazioni_Enum
    Lettura
    Scrittura
End Enum


<StructLayout(LayoutKind.Sequential)> _
Public Structure PwdCollection_type
    Dim Password As String
    Dim Key As Char
    Dim Description As String
End Structure
