' Stand-in for the host's FrontUtil library: the front program's globals, log file and language texts.
' The globals are set by the program that loads the library (the example host, the tests).
Imports System.Drawing
Imports System.IO

Namespace FrontUtil

    Public Class StaffData
        Public iStaffID As Integer
    End Class

    Public Module clsUtilData
        Public POSShopID As Integer
        Public POSComputerID As Integer
        Public POSCurrentDate As Date = Date.Today
        Public POSStaffData As New StaffData
        Public POSShopVAT As Decimal
        Public StringFormat_Price As String = "#,##0.00"
        Public StringFormat_Date As String = "dd/MM/yyyy"
        Public POSLockInputMember As Integer
        Public POSShopProperties As New Dictionary(Of String, String)
        ' Folder of the log files and of the payment images (PayTypeID.png).
        Public LogFolder As String = "log"
        Public PaymentImageFolder As String = Path.Combine("Resources", "Payment")

        Public Function POSShopProperty(ByVal name As String) As String
            If POSShopProperties.ContainsKey(name) Then Return POSShopProperties(name)
            Return ""
        End Function

        ' Appends one line to LogFolder/logName.log.
        Public Function WriteOtherDataToLogFile(ByVal logHeader As String, ByVal logDetail As String, ByVal logName As String) As Boolean
            Try
                Directory.CreateDirectory(LogFolder)
                File.AppendAllText(Path.Combine(LogFolder, logName & ".log"), _
                                   Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & logHeader & " " & logDetail & Environment.NewLine)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ' The pay type's image, or Nothing when there is none.
        Public Function GetPaymentImage(ByVal payTypeID As Integer) As Bitmap
            Dim fileName As String = Path.Combine(PaymentImageFolder, payTypeID & ".png")
            If Not File.Exists(fileName) Then Return Nothing
            Return New Bitmap(fileName)
        End Function

        ' Puts thousands separators into the whole part of a typed amount, keeping the decimals as typed.
        Public Sub FormatTextBoxForInsertAmount(ByVal txt As System.Windows.Forms.TextBox)
            Dim text As String = Replace(txt.Text, ",", "")
            Dim dot As Integer = InStr(text, ".")
            Dim wholePart As String = If(dot > 0, Left(text, dot - 1), text)
            Dim decimalPart As String = If(dot > 0, Mid(text, dot), "")
            If wholePart = "" OrElse Not IsNumeric(wholePart) Then Exit Sub
            Dim formatted As String = Format(CDec(wholePart), "#,##0") & decimalPart
            If formatted <> txt.Text Then
                txt.Text = formatted
                txt.SelectionStart = formatted.Length
            End If
        End Sub
    End Module

    Public Class POSLanguageFunction
        ' The host reads the text of the chosen language; this stand-in has one language.
        Public Shared Function GetLanguageText(ByVal section As Integer, ByVal textID As Integer, ByVal defaultText As String) As String
            Return defaultText
        End Function
    End Class

End Namespace
