Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Runtime.CompilerServices
Imports MySql.Data.MySqlClient

''' <summary>
''' AddWithValue on the commands of a form that serves both storages (SchedaCliente, and zSchedaCliente
''' on the MySQL server): their SQL marks the values with ?, bound by position. The MySQL provider
''' binds ? by position too, among values named apart: each "?" value is named @p0, @p1... there.
''' </summary>
Module ParametriJet

    <Extension()>
    Function AddWithValue(ByVal parametri As DbParameterCollection, ByVal nome As String, ByVal valore As Object) As DbParameter
        If TypeOf parametri Is MySqlParameterCollection Then
            Return DirectCast(parametri, MySqlParameterCollection).AddWithValue(If(nome = "?", "@p" & parametri.Count, nome), valore)
        End If
        Return DirectCast(parametri, OleDbParameterCollection).AddWithValue(nome, valore)
    End Function

End Module
