' What the tests share: the test database, the host's globals, the library as the host creates it,
' a driver that works the library's dialogs as a user would, and the console the host stand-ins
' talk on.
Imports System.IO
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports POSMySQL.POSControl
Imports POSTypeClass

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module TestHost
    Public ReadOnly DBUtil As New CDBUtil
    Private connection As MySqlConnection
    Private steps As New Queue(Of Action(Of Form))
    Private WithEvents dialogTimer As New Timer With {.Interval = 200}

    Public Function Conn() As MySqlConnection
        If connection Is Nothing Then
            connection = New MySqlConnection("server=127.0.0.1;user id=pos;password=pos;database=pos_test;SslMode=None;CharSet=utf8mb4")
            connection.Open()
            FrontUtil.clsUtilData.POSShopID = 1
            FrontUtil.clsUtilData.POSComputerID = 1
            FrontUtil.clsUtilData.POSStaffData.iStaffID = 1
            FrontUtil.clsUtilData.POSCurrentDate = Date.Today
            FrontUtil.clsUtilData.POSShopVAT = 7
        End If
        Return connection
    End Function

    Public Function NewLink() As POSLinkToOtherSystem.POSLinkToOtherSystem
        Return New POSLinkToOtherSystem.POSLinkToOtherSystem(DBUtil, Conn(), 1, 1)
    End Function

    ' SQL whose values are @0, @1, ... in order.
    Public Function Exec(ByVal sql As String, ByVal ParamArray values As Object()) As Integer
        Return Command(sql, values).ExecuteNonQuery()
    End Function

    Public Function Rows(ByVal sql As String, ByVal ParamArray values As Object()) As DataTable
        Dim dt As New DataTable
        Call New MySqlDataAdapter(Command(sql, values)).Fill(dt)
        Return dt
    End Function

    Private Function Command(ByVal sql As String, ByVal values As Object()) As MySqlCommand
        Dim cmd As New MySqlCommand(sql, Conn())
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@" & i, values(i))
        Next
        Return cmd
    End Function

    ' A setting the library keeps inside: link's ClassGlobalVariable, then the named members.
    Public Function Setting(ByVal link As Object, ByVal ParamArray names As String()) As Object
        Dim value As Object = link.GetType().GetField("clsVariable", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(link)
        For Each name As String In names
            value = value.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(value)
        Next
        Return value
    End Function

    Public Function Trans(ByVal transID As Integer) As Data_TransactionDetail
        Return New Data_TransactionDetail With {.TransactionID = transID, .ComputerID = 1}
    End Function

    Public Function PayTypes() As DataTable
        Return Rows("Select * From PayType Order By PayTypeID")
    End Function

    ' Each step runs once against the dialog then open, in order, while the library's dialog waits.
    Public Sub OnDialog(ByVal ParamArray dialogSteps As Action(Of Form)())
        steps.Clear()
        For Each s As Action(Of Form) In dialogSteps
            steps.Enqueue(s)
        Next
        dialogTimer.Start()
    End Sub

    Private Sub dialogTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles dialogTimer.Tick
        Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso f.Modal)
        If dialog Is Nothing Then Exit Sub
        If steps.Count = 0 Then
            dialogTimer.Stop()
            Exit Sub
        End If
        ' A step that throws closes its dialog, so the job returns and the test fails instead of hanging.
        Try
            steps.Dequeue()(dialog)
        Catch ex As Exception
            System.Console.WriteLine("Dialog step failed: " & ex.ToString())
            steps.Clear()
            dialog.Close()
        End Try
    End Sub

    Public Function TypeIn(ByVal box As String, ByVal text As String) As Action(Of Form)
        Return Sub(f) f.Controls.Find(box, True)(0).Text = text
    End Function

    Public Function Click(ByVal button As String) As Action(Of Form)
        Return Sub(f) CType(f.Controls.Find(button, True)(0), Button).PerformClick()
    End Function

    ' Enter pressed in a text box.
    Public Function PressEnter(ByVal box As String) As Action(Of Form)
        Return Sub(f)
                   Dim target As Control = f.Controls.Find(box, True)(0)
                   target.GetType().GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {New KeyPressEventArgs(ChrW(13))})
               End Sub
    End Function

    Public Function CloseDialog() As Action(Of Form)
        Return Sub(f) f.Close()
    End Function

    ' Runs a job with these answers on standard input and returns what the host's dialogs printed.
    Public Function Console(ByVal answers As String, ByVal job As Action) As String
        Dim output As New StringWriter
        Dim oldOut As TextWriter = System.Console.Out
        System.Console.SetIn(New StringReader(answers))
        System.Console.SetOut(output)
        Try
            job()
        Finally
            System.Console.SetOut(oldOut)
        End Try
        Return output.ToString()
    End Function
End Module
