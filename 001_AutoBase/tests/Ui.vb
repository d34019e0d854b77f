Imports System.Threading
Imports Auto_Base

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one window thread, where the program's default frmMain lives, and answers the
''' modal windows the program opens (licence dialog, message boxes) the way a user who cancels would.
''' </summary>
Module Ui
    Private Host As Control
    Private Watch As Threading.Timer
    Private ReadOnly Started As New ManualResetEvent(False)
    ''' <summary>Type, caption and message of each modal window closed so far, in order.</summary>
    Public ReadOnly Closed As New List(Of String)
    ''' <summary>Called with each modal window instead of cancelling it, when set.</summary>
    Public Answer As Func(Of Form, Boolean)

    Public Sub Run(ByVal body As Action)
        SyncLock Started
            If Host Is Nothing Then
                Dim t As New Thread(AddressOf WindowThread)
                t.IsBackground = True
                t.SetApartmentState(ApartmentState.STA)
                t.Start()
                Started.WaitOne()
            End If
            Dim err As Exception = Nothing
            Host.Invoke(New Action(Sub()
                                       Try
                                           body()
                                       Catch ex As Exception
                                           err = ex
                                       End Try
                                   End Sub))
            Answer = Nothing
            If err IsNot Nothing Then Throw New Exception(err.Message, err)
        End SyncLock
    End Sub

    Private Sub WindowThread()
        Host = New Control
        Host.CreateControl()
        Watch = New Threading.Timer(Sub() Host.BeginInvoke(New EventHandler(AddressOf CloseModal), Nothing, EventArgs.Empty), Nothing, 200, 200)
        Started.Set()
        Application.Run()
    End Sub

    Private Sub CloseModal(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Modal AndAlso f.Visible Then
                If Answer IsNot Nothing AndAlso Answer(f) Then Continue For
                Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Closed.Add(f.GetType().Name & ":" & f.Text & ":" & If(text?.GetValue(f), ""))
                ' A message box is answered with its OK button, any other dialog with Cancel.
                f.DialogResult = If(text Is Nothing, DialogResult.Cancel, DialogResult.OK)
            End If
        Next
    End Sub

    ''' <summary>The program's own main window, shown once (its licence dialog cancelled).</summary>
    Public Function Main() As frmMain
        Dim f As frmMain = Auto_Base.My.MyProject.Forms.frmMain
        If Not f.Visible Then
            ' A fresh run count (kept in memory only), so the licence dialog comes up at this start.
            Auto_Base.My.MySettings.Default.NumberOfRuns = 0
            f.Show()
            Wait(Function() f.AfterLoad AndAlso Auto_Base.My.MySettings.Default.NumberOfRuns > 0)
        End If
        Return f
    End Function

    Public Sub Wait(ByVal done As Func(Of Boolean))
        Dim limit As Date = Now.AddSeconds(20)
        Do Until done() OrElse Now > limit
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub
End Module
