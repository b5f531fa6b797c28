Imports System.Threading
Imports Microsoft.DirectX.DirectSound
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

End Class
