' Variant of clsGraphicsPathAndSidesBase whose three side-creation overrides are empty, so unlike
' the surface variant these hooks create no side objects.
Option Strict On
Option Explicit On

Imports System.Drawing.Drawing2D

Public Class clsGraphicsPathAndSides
    Inherits clsGraphicsPathAndSidesBase

    Public Sub New()
        MyBase.New()
    End Sub

    Public Shadows Sub CleanUp()
        MyBase.CleanUp()
    End Sub

    Protected Overrides Sub AddNewSide()
        'no sides needed
    End Sub

    Protected Overrides Sub AddNewSides(ByVal iNumberOfSides As Integer)
        'no sides needed
    End Sub

    Protected Overrides Sub InsertNewSide(ByVal iInsertIndex As Integer)
        'no sides needed
    End Sub

End Class
