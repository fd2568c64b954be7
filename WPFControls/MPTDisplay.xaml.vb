' Declares the MPTDisplay class, which adds no members in this code.
Imports System.Windows.Media.Animation

Public Class MPTDisplay

End Class
