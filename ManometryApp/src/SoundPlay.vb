' Declares a SoundPlay class that has no members or behavior.
Imports Microsoft.VisualBasic
Imports System.IO.StreamWriter
Imports System.Math
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports System.Text.Encoding
Imports System.Drawing.Text
Public Class SoundPlay

End Class
