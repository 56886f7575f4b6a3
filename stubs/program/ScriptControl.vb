' Stand-in for the MSScriptControl.ScriptControl COM object that vgift_lib.Json reaches by
' CreateObject. The program only has JScript evaluate "JSON=<reply>;JSON.<path>;", so Eval parses
' the reply with Newtonsoft.Json and gives what JScript would give for that path: a String, an
' Integer or Double, a Boolean, DBNull for null; Nothing for a missing member or index.
Namespace Global.MSScriptControl
    Public Class ScriptControl
        Public Property Language As String

        Public Function Eval(Expression As String) As Object
            Dim m = System.Text.RegularExpressions.Regex.Match(Expression, "^\s*JSON\s*=(.*);\s*JSON\.([^;]*);?\s*$", System.Text.RegularExpressions.RegexOptions.Singleline)
            If Language <> "JScript" OrElse Not m.Success Then Throw New System.NotSupportedException("Only JScript ""JSON=<value>;JSON.<path>;"" is evaluated by this stand-in")
            Dim reader As New Newtonsoft.Json.JsonTextReader(New System.IO.StringReader(m.Groups(1).Value)) With {.DateParseHandling = Newtonsoft.Json.DateParseHandling.None}
            Dim token = Newtonsoft.Json.Linq.JToken.ReadFrom(reader).SelectToken(m.Groups(2).Value.Trim())
            If token Is Nothing Then Return Nothing
            Select Case token.Type
                Case Newtonsoft.Json.Linq.JTokenType.Null : Return System.DBNull.Value
                Case Newtonsoft.Json.Linq.JTokenType.Integer, Newtonsoft.Json.Linq.JTokenType.Float
                    Dim d = CDbl(CType(token, Newtonsoft.Json.Linq.JValue).Value)
                    If d = System.Math.Floor(d) AndAlso System.Math.Abs(d) <= Integer.MaxValue Then Return CInt(d)
                    Return d
                Case Newtonsoft.Json.Linq.JTokenType.String, Newtonsoft.Json.Linq.JTokenType.Boolean : Return CType(token, Newtonsoft.Json.Linq.JValue).Value
                Case Else : Return token.ToString(Newtonsoft.Json.Formatting.None)
            End Select
        End Function
    End Class
End Namespace
