' Stand-in for the Chart control of System.Windows.Forms.DataVisualization: Mono's build of that
' library throws NotImplementedException from the chart's collections and from its
' ISupportInitialize, and no served package has it for .NET Framework. Only the members the
' program calls; the chart draws its titles and its first series as plain columns, and prints
' that picture to the default printer.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Printing

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Column
    End Enum

    Public MustInherit Class ChartNamedElement
        Public Property Name As String
    End Class

    Public Class ChartNamedElementCollection(Of T As {ChartNamedElement, New})
        Inherits Collection(Of T)

        Public Overloads Function Add(name As String) As T
            Dim osa As New T With {.Name = name}
            Add(osa)
            Return osa
        End Function

    End Class

    ' A title's text is the name it is added with.
    Public Class Title
        Inherits ChartNamedElement

        Public ReadOnly Property Text As String
            Get
                Return Name
            End Get
        End Property

    End Class

    Public Class Legend
        Inherits ChartNamedElement
    End Class

    Public Class ChartArea3DStyle
        ''' <summary>
        ''' Enable3D is only stored: Piirra never reads it, unlike the library's chart, which draws
        ''' the area in 3D when it is set.
        ''' </summary>
        Public Property Enable3D As Boolean
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement

        Public ReadOnly Property Area3DStyle As New ChartArea3DStyle
    End Class

    Public Class DataPoint
        Public Property AxisLabel As String
        Public Property YValues As Double()
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Public Function AddXY(xValue As Object, yValue As Object) As Integer
            Add(New DataPoint With {.AxisLabel = CStr(xValue), .YValues = {CDbl(yValue)}})
            Return Count - 1
        End Function

    End Class

    Public Class Series
        Inherits ChartNamedElement

        Public Property ChartArea As String
        Public Property Legend As String
        Public Property ChartType As SeriesChartType
        Public Property Color As Color
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As New ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Legends As New ChartNamedElementCollection(Of Legend)
        Public ReadOnly Property Series As New ChartNamedElementCollection(Of Series)
        Public ReadOnly Property Titles As New ChartNamedElementCollection(Of Title)
        Public ReadOnly Property Printing As PrintingManager

        Public Sub New()
            Printing = New PrintingManager(Me)
            BackColor = Color.White
            DoubleBuffered = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Piirra(e.Graphics, ClientRectangle)
        End Sub

        ' The titles one under another, then each point of the first series as a column from
        ' the zero line, its label and value beneath.
        Friend Sub Piirra(g As Graphics, ala As Rectangle)
            Dim y As Single = ala.Top + 4
            For Each otsikko As Title In Titles
                Dim koko As SizeF = g.MeasureString(otsikko.Text, Font)
                g.DrawString(otsikko.Text, Font, Brushes.Black, ala.Left + (ala.Width - koko.Width) / 2, y)
                y += koko.Height
            Next
            ' Only the first series is drawn, always as columns, and no legend is drawn, whereas
            ' the library draws every series in its own ChartType and the legends that Legend
            ' names.
            If Series.Count = 0 OrElse Series(0).Points.Count = 0 Then Return

            Dim pisteet As DataPointCollection = Series(0).Points
            Dim suurin As Double = Math.Max(pisteet.Max(Function(p) p.YValues(0)), 0)
            Dim pienin As Double = Math.Min(pisteet.Min(Function(p) p.YValues(0)), 0)
            Dim ylin As Single = y + 8
            Dim alin As Single = ala.Bottom - 2 * Font.Height
            Dim mittakaava As Double = If(suurin > pienin, (alin - ylin) / (suurin - pienin), 0)
            Dim nolla As Single = CSng(ylin + suurin * mittakaava)
            Dim leveys As Single = CSng(ala.Width / pisteet.Count)
            Using sivellin As New SolidBrush(Series(0).Color)
                For i As Integer = 0 To pisteet.Count - 1
                    Dim korkeus As Single = CSng(pisteet(i).YValues(0) * mittakaava)
                    Dim x As Single = ala.Left + i * leveys
                    g.FillRectangle(sivellin, x + leveys / 4, Math.Min(nolla, nolla - korkeus), leveys / 2, Math.Abs(korkeus))
                    g.DrawString(pisteet(i).AxisLabel & vbCrLf & pisteet(i).YValues(0), Font, Brushes.Black, x + leveys / 4, alin)
                Next
            End Using
            g.DrawLine(Pens.Black, ala.Left, nolla, ala.Right, nolla)
        End Sub

    End Class

    Public Class PrintingManager

        Private ReadOnly kaavio As Chart

        Friend Sub New(kaavio As Chart)
            Me.kaavio = kaavio
        End Sub

        Public Sub Print(showPrintDialog As Boolean)
            Using asiakirja As New PrintDocument
                AddHandler asiakirja.PrintPage, Sub(s, e) kaavio.Piirra(e.Graphics, e.MarginBounds)
                If showPrintDialog AndAlso New PrintDialog With {.Document = asiakirja}.ShowDialog() <> DialogResult.OK Then Return
                asiakirja.Print()
            End Using
        End Sub

    End Class

End Namespace
