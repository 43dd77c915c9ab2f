' Declares an empty public class with no fields, properties or methods.
Imports System.Media
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.Math
Public Class StructureClass

End Class
