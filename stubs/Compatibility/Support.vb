' Stand-in for Microsoft.VisualBasic.Compatibility.VB6 (the VB6 compatibility library, not to be had
' here): only the members that SyoukanH calls, written from its callers.
Imports System.Globalization
Imports System.Text

Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support

        Private ReadOnly EraNames() As String = {"", "明治", "大正", "昭和", "平成", "令和"}
        Private Const EraLetters As String = " MTSHR"

        ''' <summary>VB6 Format: dates (with the Japanese era codes), numbers and "@" text (an empty text too).</summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            If Expression Is Nothing OrElse IsDBNull(Expression) Then Return ""
            Dim text As String = CStr(Expression)
            If Style IsNot Nothing AndAlso Style.Contains("@") Then Return FormatText(text, Style)
            If text = "" Then Return ""
            If Style Is Nothing OrElse Style = "" Then Return text
            If Style.IndexOfAny("yYmMdDhHnNsSgGeE".ToCharArray()) >= 0 Then
                Dim value As Date
                If TypeOf Expression Is Date Then
                    value = CDate(Expression)
                ElseIf IsDate(text) Then
                    value = CDate(text)
                Else
                    Return text
                End If
                Return FormatDate(value, Style)
            End If
            If Not IsNumeric(text) Then Return text
            Return CDec(text).ToString(Style, CultureInfo.CurrentCulture)
        End Function

        ' "@" placeholders are filled from the right, or from the left where the style holds "!".
        Private Function FormatText(ByVal text As String, ByVal style As String) As String
            Dim width As Integer = style.Length - style.Replace("@", "").Length
            If style.Contains("!") Then Return text.PadRight(width)
            Return text.PadLeft(width)
        End Function

        Private Function FormatDate(ByVal value As Date, ByVal style As String) As String
            Dim calendar As New JapaneseCalendar()
            Dim era As Integer = calendar.GetEra(value)
            Dim result As New StringBuilder()
            Dim i As Integer = 0
            Dim afterHour As Boolean = False
            Do While i < style.Length
                Dim c As Char = Char.ToLowerInvariant(style(i))
                Dim n As Integer = 1
                Do While i + n < style.Length AndAlso Char.ToLowerInvariant(style(i + n)) = c
                    n += 1
                Loop
                Dim isHour As Boolean = False
                Select Case c
                    ' A single y gives the two-digit year in this stub. VB6's Format gives the day
                    ' of the year for a single y.
                    Case "y"c
                        result.Append(If(n >= 3, value.ToString("yyyy"), value.ToString("yy")))
                    Case "m"c
                        ' Minutes come out only when the token just before is an h run. So the ":"
                        ' in "hh:mm" makes mm the month here, whereas VB6's Format reads the m
                        ' after an hour as minutes.
                        If afterHour Then
                            result.Append(value.Minute.ToString(If(n >= 2, "00", "0")))
                        Else
                            result.Append(value.Month.ToString(If(n >= 2, "00", "0")))
                        End If
                    Case "d"c
                        ' Three or four d still give the two-digit day here. VB6's Format gives
                        ' the short or full weekday name for ddd and dddd.
                        result.Append(value.Day.ToString(If(n >= 2, "00", "0")))
                    Case "h"c
                        result.Append(value.Hour.ToString(If(n >= 2, "00", "0")))
                        isHour = True
                    Case "n"c
                        result.Append(value.Minute.ToString(If(n >= 2, "00", "0")))
                    Case "s"c
                        result.Append(value.Second.ToString(If(n >= 2, "00", "0")))
                    Case "g"c
                        If n >= 3 Then
                            result.Append(EraNames(era))
                        ElseIf n = 2 Then
                            result.Append(EraNames(era).Substring(0, 1))
                        Else
                            result.Append(EraLetters(era))
                        End If
                    Case "e"c
                        result.Append(calendar.GetYear(value).ToString(If(n >= 2, "00", "0")))
                    Case Else
                        result.Append(style, i, n)
                End Select
                afterHour = isHour
                i += n
            Loop
            Return result.ToString()
        End Function

        ' Item data travels with its item: the item is swapped for one that carries it.
        Private Class DataItem
            Public ReadOnly Text As String
            Public ReadOnly Data As Integer
            Public Sub New(ByVal text As String, ByVal data As Integer)
                Me.Text = text
                Me.Data = data
            End Sub
            Public Overrides Function ToString() As String
                Return Text
            End Function
        End Class

        Public Sub SetItemData(ByVal List As Object, ByVal Index As Integer, ByVal ItemData As Integer)
            List.Items(Index) = New DataItem(List.Items(Index).ToString(), ItemData)
        End Sub

        Public Function GetItemData(ByVal List As Object, ByVal Index As Integer) As Integer
            Dim item As DataItem = TryCast(List.Items(Index), DataItem)
            Return If(item Is Nothing, 0, item.Data)
        End Function

        Public Function GetItemString(ByVal List As Object, ByVal Index As Integer) As String
            Return List.Items(Index).ToString()
        End Function
    End Module
End Namespace
