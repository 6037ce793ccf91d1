<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Builds the host's side of a GameWindow and reads back what it drew.</summary>
Module Helpers
    ''' <summary>
    ''' Disposes leftover forms, then shows a form at the screen's top-left corner with the window
    ''' filling it. DrawInit is called only once the form is shown and its messages have been
    ''' pumped. ScreenPixel reads the screen, so another window must not cover this one.
    ''' </summary>
    Function NewGame(w As Integer, h As Integer, Optional bCollision As Boolean = False, Optional bCopy As Boolean = False) As GameWindow
        ' ToList copies the list first, because disposing a form removes it from OpenForms during
        ' the loop.
        For Each frmOld As Form In Application.OpenForms.Cast(Of Form).ToList
            frmOld.Dispose()
        Next
        Dim frm As New Form With {.ClientSize = New Size(w, h), .StartPosition = FormStartPosition.Manual, .Location = New Point(0, 0)}
        Dim gw As New GameWindow With {.Size = New Size(w, h)}
        frm.Controls.Add(gw)
        frm.Show()
        Application.DoEvents()
        gw.DrawInit(frm, w, h, bCollision, bCopy)
        Return gw
    End Function

    Function Field(gw As GameWindow, sName As String) As Bitmap
        ' Reads a private field of GameWindow by reflection. If the name does not match, GetField
        ' returns Nothing and GetValue throws.
        Return CType(GetType(GameWindow).GetField(sName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(gw), Bitmap)
    End Function

    Function BackBuffer(gw As GameWindow) As Bitmap
        Return Field(gw, "m_bmDoubleBuffer")
    End Function

    Function Background(gw As GameWindow) As Bitmap
        Return Field(gw, "m_bmBackground")
    End Function

    Function ScreenPixel(ctl As Control, x As Integer, y As Integer) As Integer
        ' Copies one screen pixel at the control's point, so it sees what is actually displayed,
        ' not what is in a buffer.
        Dim bmp As New Bitmap(1, 1)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.CopyFromScreen(ctl.PointToScreen(New Point(x, y)), Point.Empty, New Size(1, 1))
        End Using
        Return bmp.GetPixel(0, 0).ToArgb
    End Function

    ''' <summary>Frames of iSize square, iCols to a row, frame i filled with clr(i).</summary>
    Function Strip(iSize As Integer, iCols As Integer, ParamArray clr() As Color) As Bitmap
        ' The row count is rounded up: 3 colours at 2 to a row give (3 + 1) \ 2 = 2 rows, so size
        ' 8 makes a 16 by 16 bitmap. Cells past the last colour are left unfilled.
        Dim bmp As New Bitmap(iSize * iCols, iSize * ((clr.Length + iCols - 1) \ iCols))
        Using g As Graphics = Graphics.FromImage(bmp)
            For i As Integer = 0 To clr.Length - 1
                ' Frame i goes in column i Mod iCols and row i \ iCols.
                g.FillRectangle(New SolidBrush(clr(i)), (i Mod iCols) * iSize, (i \ iCols) * iSize, iSize, iSize)
            Next
        End Using
        Return bmp
    End Function

    Sub Pump(bDone As Func(Of Boolean))
        Dim tEnd As Date = Now.AddSeconds(5)
        ' On timeout it returns without an error, and the caller's assertions then report the
        ' failure.
        Do Until bDone() OrElse Now > tEnd
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    Function TempFile(sExt As String) As String
        ' A GUID name keeps parallel or repeated runs from sharing a file; the files are not
        ' deleted.
        Return IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString & sExt)
    End Function
End Module
