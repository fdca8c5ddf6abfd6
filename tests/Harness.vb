Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.Xpo
Imports myPractice.Data
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Plays the user at the screen: on each ClaimDetails form that opens, takes the steps in turn, one
''' at a time while the form stays open, and cancels it when none are left; records the text of each
''' message box and answers it from a queue (OK when the queue is empty).
''' </summary>
Public Class DialogDriver
    Implements IDisposable
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Forms As New List(Of ClaimDetails)
    Public ReadOnly Steps As New Queue(Of Action(Of ClaimDetails))
    ''' <summary>How often a form was still open, on a later tick, after a step.</summary>
    Public LeftOpen As Integer
    Private ReadOnly _answers As Queue(Of DialogResult)
    Private ReadOnly _stepped As New List(Of ClaimDetails)
    Private WithEvents _timer As New Timer With {.Interval = 50}

    Public Sub New(onForm As Action(Of ClaimDetails), ParamArray answers As DialogResult())
        Steps.Enqueue(onForm)
        _answers = New Queue(Of DialogResult)(answers)
        _timer.Start()
    End Sub

    ''' <summary>
    ''' Types CONFIRM and presses OK.
    ''' </summary>
    Public Shared Sub Confirm(form As ClaimDetails)
        form.ConfirmTextBox.Text = "CONFIRM"
        form.btnOK.PerformClick()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs) Handles _timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = If(_answers.Count > 0, _answers.Dequeue(), DialogResult.OK)
            ElseIf TypeOf f Is ClaimDetails AndAlso (_stepped.Remove(f) OrElse Not Forms.Contains(f)) Then
                Dim form = DirectCast(f, ClaimDetails)
                If Forms.Contains(form) Then LeftOpen += 1 Else Forms.Add(form)
                Dim [step] = If(Steps.Count > 0, Steps.Dequeue(), Sub(c As ClaimDetails) c.btnCancel.PerformClick())
                form.BeginInvoke(Sub()
                                     Try
                                         [step](form)
                                     Catch ex As Exception
                                         ' A step that throws closes the form, as the user would give up.
                                         Messages.Add(ex.ToString)
                                         form.Close()
                                     End Try
                                     _stepped.Add(form)
                                 End Sub)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub
End Class

''' <summary>
''' A fresh practice and settings for each test: the claiming API stand-in that tests/run.sh
''' started (CLAIMING_API_HOST) and the test certificate it added (CLAIMING_CERT_THUMBPRINT).
''' </summary>
Public MustInherit Class PracticeTest
    Protected ReadOnly Practice As Example.Practice

    Protected Sub New()
        Settings("Certificates", Environment.GetEnvironmentVariable("CLAIMING_CERT_THUMBPRINT"))
        Practice = New Example.Practice
    End Sub

    Protected Shared Sub Settings(accessMethod As String, thumbprint As String)
        Example.Program.PutSettings(Environment.GetEnvironmentVariable("CLAIMING_API_HOST"), accessMethod, thumbprint)
    End Sub

    ''' <summary>
    ''' Runs Main.ProcessClaim for the pay method while the driver plays the user.
    ''' </summary>
    Protected Function Claim(payMethod As PayMethod, driver As DialogDriver, ByRef message As String) As Integer
        Using driver
            Return PelvaRio.Main.ProcessClaim(Practice.Payments(payMethod), message)
        End Using
    End Function

    Protected Shared Function HistoryRows() As XPCollection(Of MedicareClaimHistory)
        Return New XPCollection(Of MedicareClaimHistory)(New UnitOfWork)
    End Function
End Class

Friend Module Loopback
    ''' <summary>A port on 127.0.0.1 that nothing listens on now, for a server a test starts.</summary>
    Function FreePort() As Integer
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function
End Module
