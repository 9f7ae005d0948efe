' Declares one private integer field on the InsPreventivo form class.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class InsPreventivo
    Inherits Form

    ''' <summary>
    ''' A class-level Dim is private and starts at zero.
    ''' </summary>
    Dim Immediata As Integer
















End Class
