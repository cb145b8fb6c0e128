' A list of ControlStructure entries built on CollectionBase. Add returns the new entry's index,
' and the indexer casts stored items back, throwing on an index out of range.
Imports System.Collections

Public Class ContainerControls
    Inherits System.Collections.CollectionBase

    Public Overloads Function Add(ByVal item As ControlStructure) As Integer
        Return MyBase.InnerList.Add(item)
    End Function

    Default Public Property Item(ByVal index As Integer) As ControlStructure
        Get
            Return CType(MyBase.InnerList(index), ControlStructure)
        End Get
        Set(ByVal Value As ControlStructure)
            MyBase.InnerList(index) = Value
        End Set
    End Property

End Class
