Imports System.Data.Common

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' The conditions of a BLL's query: each one a field, an operator and a value, joined by AND
    ''' unless its conjunction says otherwise. The values go into the command as parameters.
    ''' </summary>
    Public Class Criteria
        Private ReadOnly _items As New List(Of String())
        Private ReadOnly _values As New List(Of Object)

        Public Sub Add(ByVal field As String, ByVal [operator] As String, ByVal value As Object, ByVal conjunction As String)
            _items.Add(New String() {field, [operator], If(String.IsNullOrEmpty(conjunction), "AND", conjunction)})
            _values.Add(value)
        End Sub

        ''' <summary>
        ''' Returns the WHERE clause, or an empty string when there are no conditions, and adds its
        ''' values to the command.
        ''' </summary>
        Public Function ToWhereClause(ByVal command As DbCommand) As String
            Dim clause As String = ""
            For i As Integer = 0 To _items.Count - 1
                Dim parameter As DbParameter = command.CreateParameter()
                parameter.ParameterName = "@criteria" & i
                parameter.Value = _values(i)
                command.Parameters.Add(parameter)
                clause &= If(i = 0, " WHERE ", " " & _items(i)(2) & " ") & _items(i)(0) & " " & _items(i)(1) & " " & parameter.ParameterName
            Next
            Return clause
        End Function
    End Class
End Namespace
