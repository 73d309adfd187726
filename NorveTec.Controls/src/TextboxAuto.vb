Imports System.Drawing
Imports System.Drawing.Text
Imports System.Windows.Forms

''' <summary>
''' A TextBox whose Height follows its measured text after every text change, up to MaxHeight,
''' with a vertical scroll bar beyond that.
''' </summary>
Public Class TextboxAuto
    Inherits TextBox

    'Height of Textbox
    Private m_strHeight As Single = 0

    'Height of Text in one textbox
    Private m_txtHeightStart As Single = 0

    'Heighth of one row of a textfile
    Private m_HeightofOneChar As Single = 0

    'Save last Height
    Private m_LastHeightofTextbox As Single = 0

    ''' <summary>
    ''' Must be set above zero before text changes: at 0 every measurement exceeds it, so Height
    ''' becomes 0 and a scroll bar appears.
    ''' </summary>
    Private _maxHeight As Single = 0
    Public Property MaxHeight As Single
        Get
            Return _maxHeight
        End Get
        Set(ByVal value As Single)
            _maxHeight = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'Get Height of Textbox on start
        m_txtHeightStart = Me.Height
        m_LastHeightofTextbox = Me.Height
        m_strHeight = Me.Height
    End Sub

    Public Sub Recalculate()
        Try
            Me.SuspendLayout()
            Dim span As Single = 0

            ' Reading Handle creates the window handle if none exists yet.
            Using g As Graphics = Graphics.FromHwnd(Me.Handle), sf As StringFormat = New StringFormat(StringFormat.GenericTypographic)
                Dim rect As Rectangle

                'Get Rectangle of Texbox (for MeasureString)
                rect = Bounds

                'Set Texthintingoption in Graphics-object
                g.TextRenderingHint = TextRenderingHint.AntiAlias

                'Maybe not necessary
                sf.FormatFlags = StringFormatFlags.NoClip

                'Mesure "W" to see about the height of one char
                m_HeightofOneChar = g.MeasureString("W", Font).Height

                'Calc needed lines for text in textbox
                span = g.MeasureString(Me.Text, Font, rect.Width, sf).Height
            End Using

            'Work around for forgetting the last line
            span += Me.Font.Height
            'Calc needed textboxheigth
            If (span > _maxHeight) Then
                ' For example, 30 measured plus a Font.Height of 13 gives 43; with MaxHeight
                ' 40 the box is 40 high and scrolls.
                span = _maxHeight
                Me.ScrollBars = ScrollBars.Vertical
            Else
                Me.ScrollBars = ScrollBars.None
            End If

            Me.Height = span
            m_LastHeightofTextbox = Me.Height
            m_strHeight = span
        Finally
            ' Runs even if measuring throws, so SuspendLayout is always balanced.
            Me.ResumeLayout()
        End Try
    End Sub

    Private Sub AutoHeightTextBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.TextChanged
        Recalculate()
    End Sub
End Class
