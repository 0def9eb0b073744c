Imports System.ComponentModel

Public Class DataClassTests
    <Fact>
    Public Sub FilterRowsShowTheirOwnDescriptions()
        ' Reads the descriptions through TypeDescriptor, the way the property grid does; each must
        ' begin with its own row's name.
        Dim Rows As PropertyDescriptorCollection = TypeDescriptor.GetProperties(GetType(DataClass))
        Assert.StartsWith("Threshold", Rows("Threshold").Description)
        Assert.StartsWith("Clip Margin", Rows("ClipMargin").Description)
    End Sub
End Class
