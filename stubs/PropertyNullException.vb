' Stand-in for DranoFen.Utilities.PropertyNullException from the maker's own library, which no
' registry serves: an ArgumentNullException for a property that was given Nothing.
Namespace Utilities
    <Serializable()> _
    Public Class PropertyNullException
        Inherits ArgumentNullException

        Public Sub New(ByVal propertyName As String)
            MyBase.New(propertyName, String.Format("Die Eigenschaft {0} darf nicht Nothing sein.", propertyName))
        End Sub
    End Class
End Namespace
