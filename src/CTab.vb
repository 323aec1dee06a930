Imports System.Drawing

''' <summary>
''' One tab of the control: its title and the button geometry worked out by the last ReGenerate.
''' </summary>
Public Class CTab
    Public title As String = ""
    Public butwidth As Integer
    Public butoffset As Integer
    Public titleoffsetx As Integer
    Public titleoffsety As Integer
    Public titlemetrics As Size

    ''' <summary>
    ''' Measures the title with the given font into titlemetrics.
    ''' </summary>
    Public Sub CalcTitleWidth(ByVal graf As Graphics, ByVal drawFont As Font)
        titlemetrics = Size.Ceiling(graf.MeasureString(title, drawFont))
    End Sub
End Class
