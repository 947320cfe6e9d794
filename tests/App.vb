Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts Rodali once for the test run, as its start does (My.Application.Run on a thread of its
''' own), and runs the tests' steps on that thread, where the program's forms live.
''' </summary>
Module App
    Private main As Rodali.KBHookTestForm

    Private Declare Sub keybd_event Lib "user32.dll" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As IntPtr)

    Public Function Form() As Rodali.KBHookTestForm
        If main Is Nothing Then
            Dim ui As New Thread(Sub() Rodali.My.MyProject.Application.Run(New String() {}))
            ui.SetApartmentState(ApartmentState.STA)
            ui.IsBackground = True
            ui.Start()
            Do Until main IsNot Nothing AndAlso main.IsHandleCreated AndAlso main.Visible
                Thread.Sleep(50)
                main = Application.OpenForms.OfType(Of Rodali.KBHookTestForm)().FirstOrDefault()
            Loop
            ' Lets the X server finish showing the form, so that a test can move it.
            Thread.Sleep(500)
        End If
        Return main
    End Function

    Public Function OnUi(Of T)(ByVal f As Func(Of T)) As T
        Return Form().Invoke(f)
    End Function

    Public Sub OnUi(ByVal a As Action)
        Form().Invoke(a)
    End Sub

    ''' <summary>Presses and releases each key in turn, as the keyboard hands keys to the hook.</summary>
    Public Sub Press(ByVal ParamArray keys() As Keys)
        For Each k As Keys In keys
            Chord(k)
        Next
    End Sub

    ''' <summary>Presses key while the modifiers are held, and tells whether the hook let it through to the window.</summary>
    Public Function Chord(ByVal key As Keys, ByVal ParamArray modifiers() As Keys) As Boolean
        Return OnUi(Function()
                        For Each m As Keys In modifiers
                            keybd_event(m, 0, 0, IntPtr.Zero)
                        Next
                        keybd_event(key, 0, 0, IntPtr.Zero)
                        Dim passed = Rodali.KeyboardHook.GetAsyncKeyState(key) < 0
                        keybd_event(key, 0, 2, IntPtr.Zero)
                        For Each m As Keys In modifiers
                            keybd_event(m, 0, 2, IntPtr.Zero)
                        Next
                        Return passed
                    End Function)
    End Function

    ''' <summary>Raises a control's event through its protected On... method, as a click or a mouse move does.</summary>
    Public Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {e.GetType()}, Nothing).Invoke(target, New Object() {e})
    End Sub

    ''' <summary>Chooses a layout in ComboBox1 and switches typing on, as a user does.</summary>
    Public Sub TypingOn(ByVal layout As Integer)
        OnUi(Sub()
                 Dim f = Form()
                 f.ComboBox1.SelectedIndex = layout
                 If Not f.EN_DI Then Raise(f.btnClear, "OnClick", EventArgs.Empty)
                 f.Init()
             End Sub)
    End Sub
End Module
