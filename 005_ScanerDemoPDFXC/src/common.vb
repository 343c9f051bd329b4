' Shared helpers for the scanner demo's forms: error and information message boxes titled with the
' application's product name, dialog-button wiring and a text box log that recovers when it fills
' up. Caller runs a parameterless delegate and either reports its exception in a box or passes it
' on, as chosen at construction. A small family of ApplicationException subclasses marks objects
' that were not created or library calls that failed. DebugLog writes return codes to the debug
' output, reading zero as success.
Option Strict On
Option Explicit On 
Public Class Common
    Public Shared Sub ErrorBox(ByVal parent As Form, ByVal message As String)
        MessageBox.Show(parent, message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    Public Shared Sub InfoBox(ByVal parent As Form, ByVal message As String)
        MessageBox.Show(parent, message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    ''' <summary>
    ''' The OK and Cancel buttons close a modally shown form with the matching result; any exception
    ''' from the assignments is swallowed.
    ''' </summary>
    Public Shared Sub AddBtnDlgRes(ByVal cOK As Button, ByVal cCancel As Button)
        Try
            cOK.DialogResult = DialogResult.OK
            cCancel.DialogResult = DialogResult.Cancel
        Catch ex As Exception
        End Try
    End Sub
    Public Shared Sub AppendToTextBox(ByVal txtBox As TextBox, ByVal s As String)
        If (txtBox Is Nothing) = False Then
            Try
                txtBox.AppendText(s & System.Environment.NewLine)

            Catch
                ' When appending fails, the whole log is cleared, and the line is only re-added if
                ' it is longer than MaxLength.
                txtBox.Clear()
                If txtBox.MaxLength < s.Length Then
                    ' Keeps the first MaxLength-2 characters and the last two, so the result is
                    ' exactly MaxLength long; with MaxLength 10 and a 15-character line, the 5
                    ' characters from index 8 are removed.
                    s = s.Remove(txtBox.MaxLength - 2, s.Length - txtBox.MaxLength)
                    txtBox.AppendText(s & System.Environment.NewLine)
                End If
            End Try
        End If

    End Sub
End Class
Public Class Caller
    Public Delegate Sub DemoFunc()
    Dim m_prodname As String
    Dim m_bCatch As Boolean
    Public Sub New(ByVal bCatch As Boolean)
        ' The title is captured once, when the Caller is built.
        m_prodname = Application.ProductName
        m_bCatch = bCatch
    End Sub
    Public Sub ShowMsg(ByVal theParent As Form, ByVal message As String)
        MessageBox.Show(theParent, message, m_prodname, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    Public Sub CallDemoFunc(ByVal theParent As Form, ByVal pFunc As DemoFunc)
        Try
            pFunc.Invoke()
        Catch ex As Exception
            If m_bCatch Then
                ShowMsg(theParent, ex.Message)
            Else
                ' A bare Throw rethrows the same exception with its stack trace.
                Throw
            End If
        End Try
    End Sub
End Class
Public Class EmptyObjectException
    Inherits ApplicationException
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Public Sub New()
        MyBase.New("The object is not created")
    End Sub
End Class
Public NotInheritable Class EmptyTwainObjectException
    Inherits EmptyObjectException
    Public ReadOnly m_Description As String
    Public Sub New()
        ' Message stays the base default, "The object is not created"; the message constructor
        ' below leaves m_Description as Nothing.
        m_Description = "TWAIN object is not created"
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

End Class
Public NotInheritable Class EmptyWIAObjectException
    Inherits EmptyObjectException
    Public ReadOnly m_Description As String
    Public Sub New()
        m_Description = "WIA object is not created"
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

End Class
Public NotInheritable Class CommonException
    Inherits ApplicationException
    Public ReadOnly FunctionName As String
    Public Sub New(ByVal libfunc As String, ByVal message As String)
        MyBase.New(message)
        FunctionName = libfunc
    End Sub
End Class

Public Class DebugLog
    Public Shared Sub WriteLine(ByVal s As String)
        Debug.WriteLine(s)
    End Sub
    Public Shared Sub WriteLine(ByVal s As String, ByVal code As Integer)
        WriteLine(s, code, True)
    End Sub
    ''' <summary>
    ''' When bMustBeNull is False, every code is logged as Success; WriteLine("Scan", 3) produces
    ''' "... retcode "3" is Fail".
    ''' </summary>
    Public Shared Sub WriteLine(ByVal s As String, ByVal code As Integer, ByVal bMustBeNull As Boolean)
        Dim msg As String = "The call of function """ & s & """ with retcode """ & code.ToString & """ is "
        If bMustBeNull Then
            If code = 0 Then
                msg &= "Success"
            Else
                msg &= "Fail"
            End If
        Else
            msg &= "Success"
        End If
        Debug.WriteLine(msg)
    End Sub
End Class
