Option Strict On
''' <summary>
''' Helpers for the application folder, reading a stream into bytes, and the angle between two
''' points.
''' </summary>
Public Class Utility
    ''' <summary>
    '''     Returns the folder path of the running app
    ''' </summary>
    ''' <returns>Returns the running app's directory path.</returns>
    Public Shared Function AppPath() As String
        Dim strFolder As String
        strFolder = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase.ToString)
        ' GetDirectoryName turns the CodeBase URI into a "file:\" prefixed path ("file:/" under
        ' Mono), so removing that prefix leaves a plain folder path.
        strFolder = Replace(Replace(strFolder, "file:\", ""), "file:", "")
        Return strFolder
    End Function
    ''' <summary>
    ''' Read an array of bytes from an opened stream
    ''' </summary>
    ''' <param name="strBytes">An opened stream containing the array of bytes.</param>
    ''' <returns>The array of bytes</returns>
    Public Shared Function ReadBytesFromStream(ByRef strBytes As System.IO.Stream) As Byte()
        ' VB array bounds are upper indexes, so Length - 1 gives Length bytes. Read may return
        ' fewer bytes than asked for, so it is called until the array is full or the stream ends.
        Dim btBytes(CInt(strBytes.Length) - 1) As Byte
        Dim iRead As Integer = 0
        Do While iRead < btBytes.Length
            Dim iCount As Integer = strBytes.Read(btBytes, iRead, btBytes.Length - iRead)
            If iCount = 0 Then Exit Do
            iRead += iCount
        Loop
        Return btBytes
    End Function
    ''' <summary>
    '''  Function calculates the angle (in degrees) between two points on a plane
    ''' </summary>
    ''' <param name="x1">First x coordinate</param>
    ''' <param name="y1">First y coordinate</param>
    ''' <param name="x2">Second x coordinate</param>
    ''' <param name="y2">Second y coordinate</param>
    ''' <returns>Returns the angle in degrees when the two points are connected</returns>
    Public Shared Function GetAngleBetween(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Decimal
        ' Atan2 gets the x difference first, so this angle is measured from the y axis.
        Dim iAngle As Integer = CInt(180 / Math.PI * Math.Atan2(x2 - x1, y2 - y1))
        Dim iReturnAngle As Integer
        ' Maps to 0-359 degrees matching Sprite.Direction with y growing downward: (0,0)-(10,0)
        ' gives 0, (0,0)-(0,10) gives 90, (0,0)-(-10,0) gives 180.
        If iAngle >= 0 And iAngle <= 90 Then
            iReturnAngle = 90 - iAngle
        ElseIf iAngle >= -180 And iAngle < 0 Then
            iReturnAngle = Math.Abs(iAngle) + 90
        Else
            iReturnAngle = 180 - iAngle + 270
        End If
        Return iReturnAngle
    End Function
End Class
