Imports System.Data.Common

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' The conditions of a BLL's query: each one a field, an operator and a value, joined by AND
    ''' unless its conjunction says otherwise. The values go into the command as parameters.
    ''' </summary>
    Public Class Criteria
        Private Structure Condition
            Public Conjunction As String
            Public Test As String
            Public Value As Object
        End Structure

        Private ReadOnly _conditions As New List(Of Condition)

        Public Sub Add(ByVal field As String, ByVal [operator] As String, ByVal value As Object, ByVal conjunction As String)
            _conditions.Add(New Condition With {.Conjunction = If(String.IsNullOrEmpty(conjunction), "AND", conjunction), .Test = field & " " & [operator], .Value = value})
        End Sub

        ''' <summary>
        ''' Returns the WHERE clause, or an empty string when there are no conditions, and adds its
        ''' values to the command.
        ''' </summary>
        Public Function ToWhereClause(ByVal command As DbCommand) As String
            Dim clause As String = ""
            For i As Integer = 0 To _conditions.Count - 1
                Dim parameter As DbParameter = command.CreateParameter()
                parameter.ParameterName = "@criteria" & i
                parameter.Value = _conditions(i).Value
                command.Parameters.Add(parameter)
                clause &= If(i = 0, " WHERE ", " " & _conditions(i).Conjunction & " ") & _conditions(i).Test & " " & parameter.ParameterName
            Next
            Return clause
        End Function
    End Class
End Namespace
