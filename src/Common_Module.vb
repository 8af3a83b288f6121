' Two independent helpers: one finds WinRAR through its registry open command and starts it hidden
' to extract an archive, the other clips any object with Width, Height and Region to a rounded
' rectangle.
Imports System.Net.Sockets

Module Common_Module
    Public Sub UnRar(ByVal WorkingDirectory As String, ByVal filepath As String)
        ' Nothing when WinRAR is not registered.
        Dim Rarcmd = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("WinRAR\Shell\Open\Command")
        If Rarcmd Is Nothing Then Throw New Exception("WinRAR is not installed")
        Dim exestr = Rarcmd.GetValue("").ToString
        ' Strips the first character and the last six, e.g. "C:\R\WinRAR.exe" "%1" becomes
        ' C:\R\WinRAR.exe; other value shapes yield a wrong path.
        exestr = exestr.Substring(1, exestr.Length - 7)
        Rarcmd.Close()
        ' Both paths are quoted so spaces in them survive argument parsing.
        Dim args As String = " X  """ + filepath + """  """ + WorkingDirectory + """"
        Dim CMDPro As New ProcessStartInfo
        CMDPro.UseShellExecute = False
        CMDPro.FileName = exestr
        CMDPro.Arguments = args
        CMDPro.WindowStyle = ProcessWindowStyle.Hidden
        CMDPro.WorkingDirectory = WorkingDirectory + IO.Path.DirectorySeparatorChar
        Dim CMDC As New Process()
        CMDC.StartInfo = CMDPro
        ' The process is not awaited, so extracted files may not exist yet when this returns.
        CMDC.Start()
    End Sub
    Public Sub reShape(ByVal sender As Object, ByVal CurveSize As Integer)

        Dim Curve As New Drawing2D.GraphicsPath
        Dim W, H As Integer
        ' Late-bound access; an object lacking Width, Height or Region fails only at run time.
        W = sender.Width
        H = sender.Height
        Curve.StartFigure()
        ' CurveSize is each corner box's side, so the radius is half: 20 gives 10-pixel corners.
        Curve.AddArc(New Rectangle(0, 0, CurveSize, CurveSize), 180, 90)
        Curve.AddLine(CurveSize, 0, W - CurveSize, 0)
        Curve.AddArc(New Rectangle(W - CurveSize, 0, CurveSize, CurveSize), -90, 90)
        Curve.AddLine(W, CurveSize, W, H - CurveSize)
        Curve.AddArc(New Rectangle(W - CurveSize, H - CurveSize, CurveSize, CurveSize), 0, 90)
        Curve.AddLine(W - CurveSize, H, CurveSize, H)
        Curve.AddArc(New Rectangle(0, H - CurveSize, CurveSize, CurveSize), 90, 90)
        Curve.CloseFigure()
        sender.Region = New Region(Curve)
    End Sub
End Module
