' Strips trailing zeros from the fractional part of a number and reformats it with the "N" format,
' keeping only the decimals that remain. It works either on a control's Text or on a plain value.
' The first overload acts only on the listed control types, and it can report the decimal count
' through its ByRef argument instead of rewriting the Text. The second overload takes the value
' itself and returns the formatted text. Both fall back to "0" when the text cannot be converted
' to Double.
Imports System
Imports System.Collections.Generic

Public Class clsExtend

    ''' <summary>
    ''' sender is late-bound, so its Text is read and written without a cast. bDirectFormat defaults
    ''' to True (the literal 1) and rewrites the Text. False leaves the Text as it is and only
    ''' stores the decimal count back into iDecimalPoint.
    ''' </summary>
    Shared Function gf_NumBoxFormatNumber(ByRef sender As Object, ByRef iDecimalPoint As Integer, _
                                          Optional ByRef bDirectFormat As Boolean = 1) As Boolean
        '======================================================================================================
        ' Objective   : To remove all decimal place beginning from right for 0 value.
        ' Method
        '       Input   : sender - Object of numberbox
        '       Output  : none
        'Modifications of the Sub/Function is used directly in 
        'TextBox/Ftextbox/FDatagrid/FNumberBox
        '======================================================================================================
        Dim stext() As String
        Dim iCount As Integer
        Dim iDP As Integer

        iDP = iDecimalPoint
        ' The match is on the exact runtime type name, so a control of any other type, including a
        ' subclass, is returned untouched.
        Select Case sender.GetType.ToString
            Case "DrateTix.DralaNor_NumberBox", _
                 "DrateTix.DralaNor_DataGridViewEntry+FnumberboxCell+FNumberBoxEditingControl", _
                 "DrateTix.DralaNor_NumberBox_ext", _
                 "System.Windows.Forms.TextBox"
                Try
                    If Len(sender.Text) > 0 Then
                        ' Only the part after the last dot is trimmed; the whole Text is still
                        ' what CDbl converts.
                        stext = Split(Microsoft.VisualBasic.Trim(sender.Text), ".")
                        If stext.Length > 1 Then
                            iDP = stext(stext.Length - 1).Length
                            ' Walks the fraction from its right end. Substring(iCount - 1) is
                            ' always the last remaining digit, because each earlier pass removed
                            ' the digit beyond it. Example "12.500": "500" becomes "50", then "5".
                            ' "5" is not zero, so the Text becomes "12.5" with one decimal.
                            For iCount = stext(stext.Length - 1).Length To 1 Step -1
                                If stext(stext.Length - 1).Substring(iCount - 1) = "0" Then
                                    stext(stext.Length - 1) = stext(stext.Length - 1).Remove(iCount - 1, 1)
                                    If stext(stext.Length - 1) > "" Then
                                        iDP = stext(stext.Length - 1).Length
                                    Else
                                        ' The fraction can only become empty when iCount is 1,
                                        ' that is, when every decimal was zero. So "12.00" becomes
                                        ' "12".
                                        iDP = 0
                                        If bDirectFormat Then
                                            sender.Text = CDbl(sender.Text).ToString("N" & iDP)
                                        Else
                                            iDecimalPoint = iDP
                                        End If
                                    End If
                                Else
                                    If bDirectFormat Then
                                        sender.Text = CDbl(sender.Text).ToString("N" & iDP)
                                    Else
                                        iDecimalPoint = iDP
                                    End If
                                    Exit For
                                End If
                            Next iCount
                        Else
                            ' There is no dot, so the value is formatted with no decimals. For
                            ' example, "1234" becomes "1,234", using the current culture's group
                            ' separator.
                            iDP = 0
                            If bDirectFormat Then
                                sender.Text = CDbl(sender.Text).ToString("N" & 0)
                            Else
                                iDecimalPoint = iDP
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Reached when CDbl fails on non-numeric text in direct mode, such as "abc";
                    ' the box is reset to "0".
                    sender.Text = "0"
                End Try
        End Select

    End Function
    ''' <summary>
    ''' Applies the same trimming to a value rather than a control. sender holds the text and is
    ''' overwritten ByRef with the formatted result, which is also returned. An empty value comes
    ''' back unchanged.
    ''' </summary>
    Shared Function gf_NumBoxFormatNumber(ByRef sender As Object)
        '======================================================================================================
        ' Objective   : To remove all decimal place beginning from right for 0 value.
        ' Method
        '       Input   : sender - Object of numberbox
        '       Output  : none
        '======================================================================================================
        Dim stext() As String
        Dim strVal As String
        Dim iCount As Integer
        Dim iDecimalPoint As Integer

        ' oSender carries the return value, so the Catch can return "0" without writing to sender.
        Dim oSender As Object

        oSender = sender
        Try
            If Len(sender) > 0 Then
                strVal = sender
                stext = Split(Microsoft.VisualBasic.Trim(strVal), ".")
                If stext.Length > 1 Then
                    iDecimalPoint = stext(stext.Length - 1).Length
                    For iCount = stext(stext.Length - 1).Length To 1 Step -1
                        If stext(stext.Length - 1).Substring(iCount - 1) = "0" Then
                            stext(stext.Length - 1) = stext(stext.Length - 1).Remove(iCount - 1, 1)
                            If stext(stext.Length - 1) > "" Then
                                iDecimalPoint = stext(stext.Length - 1).Length
                            Else
                                iDecimalPoint = 0
                                sender = CDbl(sender).ToString("N" & iDecimalPoint)
                                oSender = sender
                            End If
                        Else
                            sender = CDbl(sender).ToString("N" & iDecimalPoint)
                            oSender = sender
                            Exit For
                        End If
                    Next iCount
                Else
                    ' iDecimalPoint is still 0 here, so text without a dot is formatted with no
                    ' decimals, for example "7" gives "7".
                    sender = CDbl(sender).ToString("N" & iDecimalPoint)
                    oSender = sender
                End If
            End If

        Catch
            oSender = "0"

        End Try
        Return oSender
    End Function
End Class
