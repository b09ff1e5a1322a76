Imports System.ComponentModel
Imports System.ComponentModel.Design

''' <summary>
''' Shows an array of the clock's elements in the property grid and expands it into its
''' elements.
''' </summary>
Public Class ElementArrayConverter
    Inherits ArrayConverter
End Class

''' <summary>
''' Edits the elements of an array of the clock's elements in the property grid.
''' </summary>
Public Class ElementArrayEditor
    Inherits ArrayEditor

    ''' <param name="type">The type of the array to edit.</param>
    Public Sub New(ByVal type As Type)
        MyBase.New(type)
    End Sub

End Class
