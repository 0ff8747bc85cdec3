' Shows multi-line text as a column of labels that a timer slides upward inside a docked panel,
' fading each line's colour near the top and bottom edges. Loading splits the text at line breaks
' and builds one label per piece, up to a limit taken from the control's height, stacked just
' below the panel; FixFontSize then spaces them by font height. Each tick rereads the text into
' the labels, moves each label up one pixel, sends lines that have passed the top back to the
' bottom, and reapplies the alignment, offset, autosize and colour settings. Load, or scroll, must
' build the labels before ticks can move them, and hovering over the panel or any label pauses the
' timer.
Imports System.ComponentModel
<System.Drawing.ToolboxBitmapAttribute(GetType(ScrollText), "reviewcomment.bmp")> _
Public Class ScrollText
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Pairs a scrolling label with its slot number.
    ''' </summary>
    Private Structure Lines
        Dim Label As Label
        Dim PosInArray As Byte
    End Structure

    Private _Text As String
    Private _AutoSize As Boolean

    ''' <summary>
    ''' Holds two empty slots until the first Loadtext, then one entry per label.
    ''' </summary>
    Private TextToScroll(1) As Lines

    ''' <summary>
    ''' Upper limit on the label count, about one per 15-pixel row plus two: a 150-pixel height
    ''' gives 150 / 15 + 2 = 12. CByte rounds the result, and heights that push it past 255 throw on
    ''' conversion.
    ''' </summary>
    Private MaxLines As Byte = CByte((Me.Height / 15) + 2)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub


    Protected Sub ScrollingText_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Panel.Dock = DockStyle.Fill
        ' The fixed news text shows only where no text was set before the control loaded.
        If _Text = "" Then
            _Text = "" & vbCrLf & "TDS/TCS correction statement to be prepared using consolidated TDS/" & vbCrLf & "TCS file only:" & vbCrLf & "" & vbCrLf & "As directed by DIT (Systems), deductor/ collector are advised to prepare " & vbCrLf & "correction TDS/TCS statements using consolidated TDS/TCS file only,provided" & vbCrLf & "by TIN.  Consolidated TDS/TCS file is provided to registered TANs. For detailed" & vbCrLf & "procedure for registration of TAN and procuring consolidated TDS/TCS file"
            _Text = _Text & vbCrLf & "" & vbCrLf & "Form No. 16A now generated from Tax Information Network (TIN). Mandatory" & vbCrLf & "for Companies and Banks to issue Form 16A from TIN to their deductees for" & vbCrLf & "deductions made from April 1, 2011 (F.Y. 2011-12). (Help eTutorial Form 16.)" & vbCrLf & ""
        End If
        ' The labels must exist before the timer starts, since every tick walks them.
        Loadtext()

        tmrScroll.Interval = _Delay
        tmrScroll.Enabled = True
    End Sub

    Private Enum Pos
        X
        Y
    End Enum

    Private Sub Loadtext()
        Dim LoadLine As Byte
        ' Labels of an earlier load leave the panel, with their handlers.
        For Each old As Lines In TextToScroll
            If old.Label IsNot Nothing Then old.Label.Dispose()
        Next
        ' LoadLine is the smaller of the last piece index and MaxLines. With 5 pieces and MaxLines
        ' 12 it is 4, giving five labels; with 20 pieces it is 12, giving thirteen, since ReDim
        ' keeps LoadLine + 1 entries.
        If MaxLines > UBound(_Text.Split(vbCrLf)) Then
            LoadLine = CByte(UBound(_Text.Split(vbCrLf)))
        Else
            LoadLine = MaxLines
        End If
        ReDim TextToScroll(LoadLine)
        For i As Byte = 0 To LoadLine
            Dim tLabel As New Label
            With tLabel
                .Location = New Point(0, Panel.Height + (i * 15))
                .Size = New Size(Panel.Width, 15)
                .TextAlign = ContentAlignment.MiddleCenter
                .ForeColor = System.Drawing.Color.Black
                .Tag = i
                ' This later assignment is the alignment the label keeps.
                .TextAlign = _TextAlign
                ' Labels share the panel's hover handlers, so the pause holds over the text as
                ' well as over empty panel.
                AddHandler .MouseEnter, AddressOf Panel_MouseEnter
                AddHandler .MouseLeave, AddressOf Panel_MouseLeave
                Panel.Controls.Add(tLabel)
                TextToScroll(i) = New Lines
                TextToScroll(i).Label = tLabel
                TextToScroll(i).PosInArray = i
            End With
        Next
        FixFontSize()
    End Sub

    Private Sub ScrollText_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FontChanged
        FixFontSize()
    End Sub
    Private Sub FixFontSize()
        Dim iHeight As Byte = 0

        ' Both branches give a factor of 1, so each row is Font.Height + 2 pixels: a 13-pixel font
        ' gives 15-pixel rows, the same spacing Loadtext uses.
        Select Case Me.Font.Size
            Case 12 To 15
                iHeight = 1
            Case Else
                iHeight = 1
        End Select

        For i As Byte = 0 To UBound(TextToScroll)
            ' Before the first Loadtext the two slots hold no labels, and the empty Catch lets a
            ' font change at that point pass without effect.
            Try
                TextToScroll(i).Label.Height = (Me.Font.Height * iHeight) + 2
                ' Restacks every label below the panel at the new row height, which also restarts
                ' the scroll from the bottom.
                TextToScroll(i).Label.Top = Panel.Height + (i * ((Me.Font.Height * iHeight) + 2))
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Only stores the text. Ticks show new wording at once, but the number of labels changes only
    ''' on the next Loadtext, through Load or scroll.
    ''' </summary>
    <Description("Gets/Sets the text to be Scrolled Up, split lines with VbCrLf")> _
    Public Property SetText() As String
        Set(ByVal value As String)
            _Text = value
        End Set
        Get
            Return _Text
        End Get
    End Property

    <Description("Gets/Sets the speed of the scrolling text")> _
    Public Property SetDelay() As String
        Set(ByVal Value As String)
            Dim running As Boolean = tmrScroll.Enabled
            tmrScroll.Enabled = False
            ' Interval takes the new value at the end of the next Tick. A non-numeric string
            ' throws on conversion. The timer keeps the state it had: Load starts it.
            _Delay = Value
            tmrScroll.Enabled = running
        End Set
        Get
            Return _Delay
        End Get
    End Property
    Private _Delay As Integer = 20

    Private _BorderStyle As BorderStyle = Windows.Forms.BorderStyle.None
    <Description("Gets/Sets the Outside border of the control")> _
    Public Property BorderStyle() As BorderStyle
        Set(ByVal Value As BorderStyle)
            ' Forwards the style to the inner panel and keeps a copy for the getter.
            _BorderStyle = Value
            Panel.BorderStyle = Value

        End Set
        Get

            Return _BorderStyle
        End Get
    End Property

    ''' <summary>
    ''' Applied to every label on each tick, not when set.
    ''' </summary>
    Private _TextAlign As ContentAlignment = ContentAlignment.MiddleCenter
    <Description("Determines the position of the Text within the Label")> _
    Public Property TextAlign() As ContentAlignment
        Set(ByVal Value As ContentAlignment)
            _TextAlign = Value
        End Set
        Get
            Return _TextAlign
        End Get
    End Property

    ''' <summary>
    ''' Left edge in pixels that each tick gives every label.
    ''' </summary>
    Private _OffSet As Integer = 8
    <Description("Determines the position of the Text within the Label")> _
    Public Property OffSet() As Integer
        Set(ByVal Value As Integer)
            _OffSet = Value
        End Set
        Get
            Return _OffSet
        End Get
    End Property

    ''' <summary>
    ''' Copied onto each label's AutoSize on every tick.
    ''' </summary>
    Public Property AutosizeLabels() As Boolean
        Set(ByVal Value As Boolean)
            _AutoSize = Value
        End Set
        Get

            Return _AutoSize
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds the labels from the current text and height limit, which puts them back below the
    ''' panel, then starts the timer with the current delay.
    ''' </summary>
    Public Sub scroll()
        Loadtext()
        FixFontSize()
        tmrScroll.Interval = _Delay
        tmrScroll.Enabled = True
    End Sub
    Dim FontSize As Integer = 15
    Private Sub tmrScroll_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrScroll.Tick
        Dim Line As Byte = 0

        ' For Each yields copies of the structures, but Label is a reference, so the changes below
        ' reach the real labels.
        For Each myLabel As Lines In TextToScroll
            ' Label i shows piece i, reread every tick. Trim drops the leftover LF. With more labels
            ' than pieces, the labels after the last piece start again at the first.
            myLabel.Label.Text = _Text.Split(vbCrLf)(Line).Trim
            If Line >= UBound(_Text.Split(vbCrLf)) Then
                Line = 0
            Else
                Line += 1
            End If
            ' A label moves up one pixel per tick until its top reaches its height minus 35, then
            ' drops to the panel's bottom edge: a 15-pixel label wraps when Top reaches -20.
            If myLabel.Label.Top > myLabel.Label.Height - 35 Then
                myLabel.Label.Top -= 1
            Else
                myLabel.Label.Top = Panel.Height
            End If
            myLabel.Label.TextAlign = _TextAlign
            myLabel.Label.AutoSize = _AutoSize
            myLabel.Label.BackColor = Me.BackColor

            myLabel.Label.Left = _OffSet

            ' Cases are tried in order, so the top-edge fade wins if a short panel makes the
            ' ranges overlap. With a 150-pixel panel, tops 119 to 122 get DimGray and 138 to 150
            ' Gainsboro, lightening toward the edge, while tops 12 to 118 take the control's
            ' ForeColor.
            Select Case myLabel.Label.Top
                Case -15 To -7
                    myLabel.Label.ForeColor = System.Drawing.Color.Gainsboro
                Case -6 To -3
                    myLabel.Label.ForeColor = System.Drawing.Color.LightGray
                Case -2 To 0
                    myLabel.Label.ForeColor = System.Drawing.Color.Silver
                Case 1 To 3
                    myLabel.Label.ForeColor = System.Drawing.Color.DarkGray
                Case 4 To 7
                    myLabel.Label.ForeColor = System.Drawing.Color.Gray
                Case 8 To 11
                    myLabel.Label.ForeColor = System.Drawing.Color.DimGray
                Case Panel.Height - 31 To Panel.Height - 28
                    myLabel.Label.ForeColor = System.Drawing.Color.DimGray
                Case Panel.Height - 27 To Panel.Height - 24
                    myLabel.Label.ForeColor = System.Drawing.Color.Gray
                Case Panel.Height - 23 To Panel.Height - 20
                    myLabel.Label.ForeColor = System.Drawing.Color.DarkGray
                Case Panel.Height - 19 To Panel.Height - 17
                    myLabel.Label.ForeColor = System.Drawing.Color.Silver
                Case Panel.Height - 16 To Panel.Height - 13
                    myLabel.Label.ForeColor = System.Drawing.Color.LightGray
                Case Panel.Height - 12 To Panel.Height
                    myLabel.Label.ForeColor = System.Drawing.Color.Gainsboro
                Case Else
                    myLabel.Label.ForeColor = Me.ForeColor
            End Select
        Next
        ' Reapplying the interval here is how a new SetDelay value takes effect.
        tmrScroll.Interval = _Delay
    End Sub

    Private Sub ScrollText_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim running As Boolean = tmrScroll.Enabled
        tmrScroll.Enabled = False
        ' Only the limit changes here. The label count follows on the next Loadtext. The timer
        ' keeps the state it had: before Load there are no labels for it to move.
        MaxLines = CByte((Me.Height / 15) + 2)
        tmrScroll.Enabled = running
    End Sub

    Private Sub Panel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel.Paint
    End Sub

    Private Sub Panel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel.MouseEnter
        tmrScroll.Enabled = False
    End Sub

    Private Sub Panel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel.MouseLeave
        ' Restarts the timer whatever state it had before the hover.
        tmrScroll.Enabled = True
    End Sub

End Class
