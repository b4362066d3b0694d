' Main-form event handlers that route user actions to shared routines on the form. Double-clicking
' a chart title toggles graph zoom, hovering over a title changes the cursor, and expanding an
' options node widens the tree and its split panel. A new-project flow, first-run setup and
' factory reset work through Config.SoftwareStatus and registry keys, and factory reset and
' first-run setup end by restarting the application. The print document takes its printer settings
' from prtSelected when printing begins.
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting
Imports MireLin.declarations
Imports MireLin.My.Resources
Imports System.Text
Imports System.Resources
Imports System.Drawing.Printing
Imports iTextSharp
Imports System.Drawing.Imaging
Imports iTextSharp.text.pdf
Imports MireLin.clVariable
Imports MireLin.clEncryptDecrypt
Imports System.Net.Mail

Partial Public Class fMain
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form

    Private Sub chart2600_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles chart2600.MouseDoubleClick

        ' Only a double-click on the title element toggles zoom; clicks on series, axes or the
        ' plot area are ignored.
        If chart2600.HitTest(e.X, e.Y).ChartElementType = ChartElementType.Title Then
            Dim zoomcontrol = Me.tlpMainGraph.GetControlFromPosition(2, 1)
            If GraphMode.isZoom = False Then
                ' When not zoomed, expand graphic 6; otherwise restore the full layout.
                Me.ExpandGraphic(6)
            Else
                Me.RestoreFullGraphics(True)
            End If
            ' GraphMode.isZoom is read after the expand or restore call, so the menu zoom tools
            ' get the value as it stands after the toggle.
            UpdateMenuZoomTools(GraphMode.isZoom)
        End If

    End Sub

    Private Sub tvListOfOptions_AfterExpand(sender As Object, e As TreeViewEventArgs) Handles tvListOfOptions.AfterExpand

        ' only widen the tree if necessary
        Dim width As Integer = Me.tvListOfOptions.ClientSize.Width

        ' Width starts from the current client width and only grows, so expanding never narrows
        ' the tree. For example, with width 200, a child whose Bounds.Right is 150 and whose text
        ' measures 80 gives 230.
        If e.Node.Nodes IsNot Nothing Then
            Using childFont As New Font("Microsoft Sans Serif", 7.8)
                For Each child As TreeNode In e.Node.Nodes
                    width = Math.Max(width, child.Bounds.Right + TextRenderer.MeasureText(child.Text, childFont).Width)
                Next child
            End Using
        End If
        ' The split area's second panel is sized to the new tree width and reopened so the widened
        ' tree is visible.
        Me.tvListOfOptions.ClientSize = New Size(width, Me.tvListOfOptions.ClientSize.Height)
        Me.SplitArea.SizePanel2 = Me.tvListOfOptions.ClientSize.Width
        Me.SplitArea.isClosePanel2 = False

    End Sub

    Private Sub prtDoc_PrintPage(sender As Object, e As PrintPageEventArgs) Handles prtDoc.PrintPage

    End Sub

    Private Sub prtDoc_BeginPrint(sender As Object, e As PrintEventArgs) Handles prtDoc.BeginPrint

        ' The settings chosen earlier in prtSelected are copied just before pages are generated,
        ' so each print run uses the current selection.
        prtDoc.PrinterSettings.PrinterName = prtSelected.PrinterName
        prtDoc.PrinterSettings.Copies = prtSelected.Copies
        prtDoc.PrinterSettings.Collate = prtSelected.isCollate
        ' The document name comes from CreateFileName and identifies the job in the print queue.
        prtDoc.DocumentName = CreateFileName()

    End Sub

    Private Sub prtDoc_EndPrint(sender As Object, e As PrintEventArgs) Handles prtDoc.EndPrint

    End Sub

    Private Sub miNew_Click(sender As Object, e As EventArgs)

        AskNew()

    End Sub
    Private Function AskNew() As DialogResult
        Dim Reply As DialogResult
        ' A confirmation is asked only while Bit3 of SoftwareStatus is set. Answering No returns
        ' Reply, which is never assigned and so holds DialogResult.None.
        If (Config.SoftwareStatus And BitMode.Bit3) = BitMode.Bit3 Then
            If MsgBox(rsstrings.GetString("cClearDataForNewProject"), MsgBoxStyle.YesNo, rsstrings.GetString("cUserMessage")) = MsgBoxResult.No Then
                Return Reply
            End If
        End If
        ' Cancelling the project-data dialog stops before anything is reset, so existing data and
        ' graphs stay as they were.
        If AddProjectData() = DialogResult.Cancel Then
            Return DialogResult.Cancel
        End If
        ' The project data is reset and the graphs cleared before Bit3 is turned off, then the
        ' commands are refreshed from the updated status.
        InitProjectData()
        ClearAllGraphs()
        SetBitOff(Config.SoftwareStatus, BitMode.Bit3)
        UpdateCommands(Config.SoftwareStatus)
        Return DialogResult.OK
    End Function

    Private Sub tssNew_Click(sender As Object, e As EventArgs)

        AskNew()

    End Sub

    Private Sub pbText(pb As ToolStripProgressBar)

        ' The percentage is fixed at 100, so the bar always shows "100%".
        Dim rec As Integer = 100

        Using gr As Graphics = pb.ProgressBar.CreateGraphics

            gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            ' The text is centred as half the bar size minus half the measured text size. For
            ' example, width 100 and text width 24 give x = 38. It is drawn through
            ' CreateGraphics, so the next repaint of the bar erases it.
            gr.DrawString(rec.ToString & "%", SystemFonts.DefaultFont, Brushes.Black, New PointF(CSng(pb.Width / 2 - gr.MeasureString(rec.ToString & "%", SystemFonts.DefaultFont).Width / 2), CSng(pb.Height / 2 - gr.MeasureString(rec.ToString & "%", SystemFonts.DefaultFont).Height / 2)))
        End Using
    End Sub

    Private Sub tssExternalWeb_Click(sender As Object, e As EventArgs) Handles tssExternalWeb.Click

        GoWeb()

    End Sub

    Private Sub miExternalWeb_Click(sender As Object, e As EventArgs) Handles miExternalWeb.Click

        GoWeb()

    End Sub

    Public Sub GoWeb()

        OpenWithShell(Config.WebLink)

    End Sub

    Private Sub chart2600_MouseMove(sender As Object, e As MouseEventArgs) Handles chart2600.MouseMove

        ' The SizeAll cursor over the title shows where a double-click toggles zoom; the other
        ' chart handlers below repeat this per chart.
        If chart2600.HitTest(e.X, e.Y).ChartElementType = ChartElementType.Title Then
            Me.Cursor = Cursors.SizeAll
        Else
            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub chart2100_MouseMove(sender As Object, e As MouseEventArgs) Handles chart2100.MouseMove

        If chart2100.HitTest(e.X, e.Y).ChartElementType = ChartElementType.Title Then
            Me.Cursor = Cursors.SizeAll
        Else
            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub chart1800_MouseMove(sender As Object, e As MouseEventArgs) Handles chart1800.MouseMove

        If chart1800.HitTest(e.X, e.Y).ChartElementType = ChartElementType.Title Then
            Me.Cursor = Cursors.SizeAll
        Else
            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub chart900_MouseMove(sender As Object, e As MouseEventArgs) Handles chart900.MouseMove

        If chart900.HitTest(e.X, e.Y).ChartElementType = ChartElementType.Title Then
            Me.Cursor = Cursors.SizeAll
        Else
            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub chart800_MouseMove(sender As Object, e As MouseEventArgs) Handles chart800.MouseMove

        If chart800.HitTest(e.X, e.Y).ChartElementType = ChartElementType.Title Then
            Me.Cursor = Cursors.SizeAll
        Else
            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub chart700_MouseMove(sender As Object, e As MouseEventArgs) Handles chart700.MouseMove

        If chart700.HitTest(e.X, e.Y).ChartElementType = ChartElementType.Title Then
            Me.Cursor = Cursors.SizeAll
        Else
            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub tssMakeExcel_Click(sender As Object, e As EventArgs) Handles tssMakeExcel.Click

        Asktoexport()

    End Sub
    Private Sub tssMakePDF_Click(sender As Object, e As EventArgs) Handles tssMakePDF.Click
        AskToPrintPDF()
    End Sub

    Private Sub fMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' A missing "First installation" key reads as True, so a fresh install opens the
        ' configuration dialog in init mode.
        If clRegKey.ReadKey("First installation", True) = True Then
            Dim newconfig = New fConfig
            newconfig.InitMode = True
            ' Only OK clears the flag, updates the registry and restarts; cancelling leaves the
            ' flag set, so the dialog appears again at the next start.
            If newconfig.ShowDialog = DialogResult.OK Then
                clRegKey.UpdateKey("First installation", False)
                UpdateRegisty()
                MsgBox(rsstrings.GetString("cRestartApplication"), MsgBoxStyle.OkOnly, rsstrings.GetString("cUserMessage"))
                Application.Restart()
            End If
        End If
    End Sub

    Private Sub tssChangeHeader_Click(sender As Object, e As EventArgs) Handles tssChangeHeader.Click

        AddProjectData()

    End Sub

    Private Sub miChangeHeader_Click(sender As Object, e As EventArgs) Handles miChangeHeader.Click

        AddProjectData()

    End Sub

    Private Sub miFactorySetup_Click(sender As Object, e As EventArgs) Handles miFactorySetup.Click

        If MsgBox(rsstrings.GetString("cMakeFactorySetup"), vbYesNo, rsstrings.GetString("cFactoryTitle")) = vbYes Then
            ' The "Key" value is read before the application's whole current-user subkey is
            ' deleted, then written back, so it survives the reset while every other stored
            ' setting is removed.
            Dim securKey As Object = clRegKey.ReadKey("Key", "")
            Dim install As Object = clRegKey.ReadKey("installed", "1")
            My.Computer.Registry.CurrentUser.DeleteSubKey("SOFTWARE\Lorvirix\" & Application.ProductName)
            clRegKey.UpdateKey("Key", securKey)
            clRegKey.UpdateKey("installed", 1)
            ' The local XML data file is deleted too, and the restart reloads settings from
            ' defaults.
            If IO.File.Exists(Config.LocalDataPath & "\local.xml") Then My.Computer.FileSystem.DeleteFile(Config.LocalDataPath & "\local.xml")
            MsgBox(rsstrings.GetString("cRestartApplication"), MsgBoxStyle.OkOnly, rsstrings.GetString("cUserMessage"))
            Application.Restart()
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
