' Stand-in for VBLibrary, the VB6 migration run-time that the library was converted onto: a small
' working replacement over Windows Forms, holding only the members that the library calls.
' Positions and sizes named as in VB6 (Left, Top, Width, Height, ScaleHeight, TextWidth) are in
' twips, 15 to the pixel.
Imports System.ComponentModel
Imports System.Reflection

Namespace VBLibrary

    Public Interface IVB6Component
    End Interface

    <AttributeUsage(AttributeTargets.Class)> Public Class VB6ObjectAttribute
        Inherits Attribute
        Public ReadOnly ProgId As String
        Public Sub New(ByVal progId As String)
            Me.ProgId = progId
        End Sub
    End Class

    Namespace VBRUN
        Public Enum ButtonConstants
            vbButtonGraphical = 1
        End Enum
        Public Enum MousePointerConstants
            vbDefault = 0
            vbHourglass = 11
        End Enum
        Public Enum OLEDropConstants
            vbOLEDropAutomatic = 2
        End Enum
        ' FixedSingle is 1 here and in Windows Forms' FormBorderStyle.
        Public Enum FormBorderStyleConstants
            FixedSingle = 1
        End Enum
    End Namespace

    Public Enum VB6AppearanceConstants
        vb6Flat = 0
    End Enum

    Public Enum VB6BackStyleConstants
        vb6Transparent = 0
    End Enum

    Public Class VB6Form
        Inherits Form

        ''' <summary>UnloadMode is 1 when Unload6 closes the form, 0 when the user does.</summary>
        Public Event QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short)
        Public Event Unload(ByRef Cancel As Short)

        Private mUnloadMode As Short
        Private mMousePointer As VBRUN.MousePointerConstants

        Protected Property ObjectIsInitializing As Boolean
        ''' <summary>
        ''' AutoRedraw is only stored; in VB6, AutoRedraw True keeps what is drawn on the form in a
        ''' persistent bitmap.
        ''' </summary>
        Public Property AutoRedraw As Boolean
        Public Property OLEDropMode As VBRUN.OLEDropConstants

        Protected Overridable Sub InitializeComponents()
        End Sub

        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Public Property MousePointer As VBRUN.MousePointerConstants
            Get
                Return mMousePointer
            End Get
            Set(ByVal value As VBRUN.MousePointerConstants)
                mMousePointer = value
                ' Any value other than vbHourglass shows the default cursor; VB6 also offers
                ' arrow, cross, I-beam and other pointers.
                Cursor = If(value = VBRUN.MousePointerConstants.vbHourglass, Cursors.WaitCursor, Cursors.Default)
            End Set
        End Property

        ''' <summary>
        ''' The factor is 15 whatever the screen's DPI, where VB6 uses 1440 divided by the DPI,
        ''' which is 12 at 120 DPI.
        ''' </summary>
        Public Shadows Property Left As Single
            Get
                Return MyBase.Left * 15
            End Get
            Set(ByVal value As Single)
                MyBase.Left = CInt(value / 15)
            End Set
        End Property

        Public Shadows Property Top As Single
            Get
                Return MyBase.Top * 15
            End Get
            Set(ByVal value As Single)
                MyBase.Top = CInt(value / 15)
            End Set
        End Property

        Public Shadows Property Width As Single
            Get
                Return MyBase.Width * 15
            End Get
            Set(ByVal value As Single)
                MyBase.Width = CInt(value / 15)
            End Set
        End Property

        Public Shadows Property Height As Single
            Get
                Return MyBase.Height * 15
            End Get
            Set(ByVal value As Single)
                MyBase.Height = CInt(value / 15)
            End Set
        End Property

        ''' <summary>As in VB6, the menu bar is not part of the inner height.</summary>
        Public ReadOnly Property ScaleHeight As Single
            Get
                Return (ClientSize.Height - If(MainMenuStrip Is Nothing, 0, MainMenuStrip.Height)) * 15
            End Get
        End Property

        Public Function TextWidth(ByVal s As String) As Single
            Return TextRenderer.MeasureText(s, Font, Size.Empty, TextFormatFlags.NoPadding).Width * 15
        End Function

        Public Property MaxButton As Boolean
            Get
                Return MaximizeBox
            End Get
            Set(ByVal value As Boolean)
                MaximizeBox = value
            End Set
        End Property

        Public Property MinButton As Boolean
            Get
                Return MinimizeBox
            End Get
            Set(ByVal value As Boolean)
                MinimizeBox = value
            End Set
        End Property

        Public Shadows Property BorderStyle As VBRUN.FormBorderStyleConstants
            Get
                Return CType(FormBorderStyle, VBRUN.FormBorderStyleConstants)
            End Get
            Set(ByVal value As VBRUN.FormBorderStyleConstants)
                FormBorderStyle = CType(value, FormBorderStyle)
            End Set
        End Property

        ''' <summary>Modal 1 shows the form as a dialog and returns when it closes.</summary>
        Public Overloads Sub Show(ByVal Modal As Short, ByVal OwnerForm As Form)
            If Modal = 1 Then
                ShowDialog(OwnerForm)
            Else
                Show(OwnerForm)
            End If
        End Sub

        Friend Sub UnloadFromCode()
            mUnloadMode = 1
            Try
                Close()
            Finally
                mUnloadMode = 0
            End Try
        End Sub

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            Dim Cancel As Short = 0
            ' Any close other than through Unload6, including Windows ending the session, reaches
            ' QueryUnload with UnloadMode 0, where VB6 gives other modes for such cases (2 for
            ' Windows ending the session, 3 for Task Manager).
            Dim UnloadMode As Short = mUnloadMode
            RaiseEvent QueryUnload(Cancel, UnloadMode)
            If Cancel = 0 Then RaiseEvent Unload(Cancel)
            e.Cancel = Cancel <> 0
            MyBase.OnFormClosing(e)
        End Sub
    End Class

    Public Class VB6UserControl
        Inherits UserControl
        Implements IVB6Component, ISupportInitialize

        Private mInicializado As Boolean
        Private mInvisibleAtRuntime As Boolean

        Protected Property ObjectIsInitializing As Boolean
        ''' <summary>
        ''' KeyPreview is only stored; in VB6 a UserControl with KeyPreview True gets key events
        ''' before its constituent controls do.
        ''' </summary>
        Public Property KeyPreview As Boolean

        Protected Overridable Sub InitializeComponents()
        End Sub

        ''' <summary>Runs once, when the designer code has built the control.</summary>
        Protected Overridable Sub UserControl_Initialize_VB6()
        End Sub

        ''' <summary>Runs when the control is disposed.</summary>
        Protected Overridable Sub UserControl_Terminate_VB6()
        End Sub

        Public Property InvisibleAtRuntime As Boolean
            Get
                Return mInvisibleAtRuntime
            End Get
            Set(ByVal value As Boolean)
                mInvisibleAtRuntime = value
                If value Then Visible = False
            End Set
        End Property

        Public Property WidthTwips As Single
            Get
                Return Width * 15
            End Get
            Set(ByVal value As Single)
                Width = CInt(value / 15)
            End Set
        End Property

        Public Property HeightTwips As Single
            Get
                Return Height * 15
            End Get
            Set(ByVal value As Single)
                Height = CInt(value / 15)
            End Set
        End Property

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
            If mInicializado Then Exit Sub
            mInicializado = True
            UserControl_Initialize_VB6()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then UserControl_Terminate_VB6()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class VB6CommandButton
        Inherits Button

        ''' <summary>
        ''' Style is only stored, so Picture shows whatever the Style; in VB6 a CommandButton shows
        ''' its Picture only when Style is vbButtonGraphical.
        ''' </summary>
        Public Property Style As VBRUN.ButtonConstants

        Public Property Picture As Image
            Get
                Return Image
            End Get
            Set(ByVal value As Image)
                Image = value
            End Set
        End Property

        Public Shadows Property Top As Single
            Get
                Return MyBase.Top * 15
            End Get
            Set(ByVal value As Single)
                MyBase.Top = CInt(value / 15)
            End Set
        End Property
    End Class

    Public Class VB6TextBox
        Inherits TextBox

        ''' <summary>Raised on every change of the text.</summary>
        Public Event Change()

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent Change()
        End Sub

        Public Sub SetFocus()
            Focus()
        End Sub

        Public Shadows Property Height As Single
            Get
                Return MyBase.Height * 15
            End Get
            Set(ByVal value As Single)
                MyBase.Height = CInt(value / 15)
            End Set
        End Property
    End Class

    Public Class VB6Label
        Inherits Label

        Public Property Appearance As VB6AppearanceConstants

        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Private mBackStyle As VB6BackStyleConstants

        Public Property BackStyle As VB6BackStyleConstants
            Get
                Return mBackStyle
            End Get
            Set(ByVal value As VB6BackStyleConstants)
                mBackStyle = value
                If value = VB6BackStyleConstants.vb6Transparent Then BackColor = Color.Transparent
            End Set
        End Property
    End Class

    Public Class VB6OptionButton
        Inherits RadioButton

        Public Property Value As Boolean
            Get
                Return Checked
            End Get
            Set(ByVal value As Boolean)
                Checked = value
            End Set
        End Property
    End Class

    Public Class VB6Frame
        Inherits GroupBox

        ''' <summary>0 brings the frame to the front, any other value sends it to the back.</summary>
        Public Sub ZOrder(ByVal Position As Short)
            If Position = 0 Then BringToFront() Else SendToBack()
        End Sub
    End Class

    Public Class VB6Menu
        Inherits ToolStripMenuItem
    End Class

    Public Class VB6MainMenu
        Inherits MenuStrip
    End Class

    ''' <summary>A rectangle drawn on its Container; position and size in twips.</summary>
    Public Class VB6Shape
        Inherits Component
        Implements ISupportInitialize

        Private mContainer As Control
        Private mLeft, mTop, mWidth, mHeight As Single

        Public Property Name As String
        Public Property Name6 As String
        Public Property ParentForm As Form

        Public Shadows Property Container As Control
            Get
                Return mContainer
            End Get
            Set(ByVal value As Control)
                mContainer = value
                AddHandler mContainer.Paint, AddressOf Desenha
            End Set
        End Property

        Public Property Left As Single
            Get
                Return mLeft
            End Get
            Set(ByVal value As Single)
                mLeft = value
                Redesenha()
            End Set
        End Property

        Public Property Top As Single
            Get
                Return mTop
            End Get
            Set(ByVal value As Single)
                mTop = value
                Redesenha()
            End Set
        End Property

        Public Property Width As Single
            Get
                Return mWidth
            End Get
            Set(ByVal value As Single)
                mWidth = value
                Redesenha()
            End Set
        End Property

        Public Property Height As Single
            Get
                Return mHeight
            End Get
            Set(ByVal value As Single)
                mHeight = value
                Redesenha()
            End Set
        End Property

        Private Sub Redesenha()
            If mContainer IsNot Nothing Then mContainer.Invalidate()
        End Sub

        ''' <summary>
        ''' Always a plain rectangle in the system's dark control colour; VB6's Shape also draws
        ''' ovals, circles and rounded shapes, with its own border and fill settings.
        ''' </summary>
        Private Sub Desenha(ByVal sender As Object, ByVal e As PaintEventArgs)
            e.Graphics.DrawRectangle(SystemPens.ControlDark, mLeft / 15, mTop / 15, mWidth / 15, mHeight / 15)
        End Sub

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' A VB6 control array: arr(i) is items(i), and a click on element i calls the form's
    ''' "name_Click(ByRef Index As Short)", name being the element's name up to its last "_".
    ''' </summary>
    Public Class VB6ControlArray(Of T As Component)
        Private ReadOnly mItens As T()

        ''' <summary>
        ''' Only Click is wired here; in VB6 every event of an array element reaches the form's
        ''' handler with the element's Index.
        ''' </summary>
        Public Sub New(ByVal itens As T())
            mItens = itens
            For i As Short = 0 To CShort(itens.Length - 1)
                Dim indice As Short = i
                Dim item As Object = itens(i)
                If TypeOf item Is ToolStripItem Then
                    AddHandler DirectCast(item, ToolStripItem).Click, Sub(s, e) Clique(indice)
                Else
                    AddHandler DirectCast(item, Control).Click, Sub(s, e) Clique(indice)
                End If
            Next
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Integer) As T
            Get
                Return mItens(Index)
            End Get
        End Property

        Private Sub Clique(ByVal indice As Short)
            Dim item As Object = mItens(indice)
            Dim nome As String
            Dim form As Form
            If TypeOf item Is ToolStripItem Then
                nome = DirectCast(item, ToolStripItem).Name
                Dim barra As ToolStrip = DirectCast(item, ToolStripItem).Owner
                Do While TypeOf barra Is ToolStripDropDown AndAlso DirectCast(barra, ToolStripDropDown).OwnerItem IsNot Nothing
                    barra = DirectCast(barra, ToolStripDropDown).OwnerItem.Owner
                Loop
                form = barra.FindForm()
            Else
                nome = DirectCast(item, Control).Name
                form = DirectCast(item, Control).FindForm()
            End If
            Dim metodo As MethodInfo = form.GetType().GetMethod(nome.Substring(0, nome.LastIndexOf("_"c)) & "_Click", BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
            If metodo IsNot Nothing Then metodo.Invoke(form, New Object() {indice})
        End Sub
    End Class

    Public Module VB6Methods
        ''' <summary>Closes the form from code: QueryUnload sees UnloadMode 1.</summary>
        Public Sub Unload6(ByVal form As VB6Form)
            form.UnloadFromCode()
        End Sub

        Public Sub DoEvents6()
            Application.DoEvents()
        End Sub

        Public Function Len6(ByVal s As String) As Integer
            Return Len(s)
        End Function

        Public Function String6(ByVal number As Integer, ByVal character As String) As String
            Return StrDup(number, character)
        End Function

        ''' <summary>
        ''' The week arguments are ignored and style goes to Visual Basic .NET's Format, which reads
        ''' .NET format strings: there "mm" means minutes, where VB6's Format reads it as the month
        ''' unless it follows an hour.
        ''' </summary>
        Public Function Format6(ByVal expression As Object, ByVal style As String, ByVal firstDayOfWeek As Integer, ByVal firstWeekOfYear As Integer) As String
            Return Format(expression, style)
        End Function
    End Module

    Public Module VB6VariantMethods
        Public Function IsNull6(ByVal value As Object) As Boolean
            Return IsDBNull(value)
        End Function
    End Module

    Public Module VB6Utils
        ''' <summary>
        ''' Raises the sender's event by handing each of its handlers, with args, to the sender's
        ''' nested "eventName" &amp; "EventDispatcher" class.
        ''' </summary>
        Public Sub DispatchEvent(ByVal sender As IVB6Component, ByVal eventName As String, ByVal args As Object())
            Dim tipo As Type = sender.GetType()
            Dim manipulador As [Delegate] = CType(tipo.GetField(eventName & "Event", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(sender), [Delegate])
            If manipulador Is Nothing Then Exit Sub
            Dim despachante As Events.VB6EventDispatcherBase = CType(Activator.CreateInstance(tipo.GetNestedType(eventName & "EventDispatcher")), Events.VB6EventDispatcherBase)
            For Each h As [Delegate] In manipulador.GetInvocationList()
                despachante.Dispatch(h, -1, args)
            Next
        End Sub
    End Module

    Namespace Events
        Public MustInherit Class VB6EventDispatcherBase
            ''' <summary>Set where the event goes to one element of a host's control array.</summary>
            Public Property Interceptor As VB6EventInterceptor

            ''' <summary>index_ is negative for a single control, else its index in the array.</summary>
            Public MustOverride Sub Dispatch(ByVal handler_ As [Delegate], ByVal index_ As Short, ByVal ParamArray args_() As Object)
        End Class

        Public Class VB6EventInterceptor
            Public Property Dispatcher As VB6EventDispatcherBase
            Public Property Handler As [Delegate]
            Public Property Index As Short

            Public Sub DispatchEvent(ByVal args As Object())
                Dispatcher.Dispatch(Handler, Index, args)
            End Sub
        End Class
    End Namespace

End Namespace

Namespace VisualBasic6_Support
    ''' <summary>The screen's size in twips.</summary>
    Public Module Screen6
        Public ReadOnly Property Width As Single
            Get
                Return Screen.PrimaryScreen.Bounds.Width * 15
            End Get
        End Property

        Public ReadOnly Property Height As Single
            Get
                Return Screen.PrimaryScreen.Bounds.Height * 15
            End Get
        End Property
    End Module
End Namespace
