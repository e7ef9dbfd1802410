Imports System.IO
Imports System.Text

Namespace EasyIni

    ''' <summary>
    ''' Reads "[section]" and "key=value" lines of an ini file as the Windows profile API does:
    ''' names match without regard to case, and what is missing reads as "" (0 for a number).
    ''' </summary>
    Public Class EasyIni

        Public INIFileName As String 'iniファイルのパス
        Public INIAppName As String  'セクション名

        '--------------------------------------------------------------------------------
        'サブ/関数名：EasyGetStr()
        '機能：INIAppNameのセクションからキーの文字列を読む
        '入力：String - キー名
        '返値：String - 値（無い時は""）
        '--------------------------------------------------------------------------------
        Public Function EasyGetStr(ByVal strKey As String) As String

            Dim blnInApp As Boolean = False 'INIAppNameのセクション内
            Dim intEq As Integer

            If Not File.Exists(INIFileName) Then Return ""

            For Each strLine As String In File.ReadAllLines(INIFileName, Encoding.Default)
                strLine = strLine.Trim()
                If strLine.StartsWith("[") AndAlso strLine.EndsWith("]") Then
                    blnInApp = String.Equals(strLine.Substring(1, strLine.Length - 2).Trim(), INIAppName, StringComparison.OrdinalIgnoreCase)
                ElseIf blnInApp Then
                    intEq = strLine.IndexOf("=")
                    If intEq > 0 AndAlso String.Equals(strLine.Substring(0, intEq).Trim(), strKey, StringComparison.OrdinalIgnoreCase) Then
                        Return strLine.Substring(intEq + 1).Trim()
                    End If
                End If
            Next

            Return ""
        End Function

        '--------------------------------------------------------------------------------
        'サブ/関数名：EasyGetVal()
        '機能：INIAppNameのセクションからキーの数値を読む
        '入力：String - キー名
        '返値：Integer - 値（無い時は0、負の数はそのまま）
        '--------------------------------------------------------------------------------
        Public Function EasyGetVal(ByVal strKey As String) As Integer
            Return CInt(Val(EasyGetStr(strKey)))
        End Function

    End Class

End Namespace
