''' <summary>
''' Carries one layer through processing: its sequence item, state, layer object and bitmap, plus an
''' optional list of regions with multiIndex as a cursor into it.
''' </summary>
Public Class LayerInfo


    ''' <summary>
    ''' This layer's ASI
    ''' </summary>
    Public ASI As ActionSequenceItemBase
    Public ASState As ActionSequenceProcessingState

    ''' <summary>
    ''' This layer's ILayer
    ''' </summary>
    Public Layer As iLayer

    ''' <summary>
    ''' This layer's Bitmap to be processed
    ''' </summary>
    Public Bitmap As Bitmap

    Public multiRegions As List(Of LayerRegion)
    Public multiIndex As Integer = 0

    Public ReadOnly Property CurrentRegion As LayerRegion
        Get
            ' Returns Nothing when there is no list or the cursor has run past its end, for
            ' example multiIndex 2 with two regions.
            Return If(multiRegions Is Nothing OrElse multiIndex >= multiRegions.Count, Nothing, multiRegions(multiIndex))
        End Get
    End Property
    Public ReadOnly Property MultiLastIndex As Integer
        Get
            ' With three regions this gives 2, the last valid multiIndex.
            Return multiRegions.Count - 1
        End Get
    End Property
    Public ReadOnly Property IsMulti() As Boolean
        Get
            ' A single region does not count as multi, yet CurrentRegion still returns it while
            ' multiIndex is 0.
            Return Not multiRegions Is Nothing AndAlso multiRegions.Count > 1
        End Get
    End Property

    Public LayerLevel As Integer = 0

    Public Sub New()
    End Sub
    Public Sub New(aLayer As iLayer, aASI As ActionSequenceItemBase, aBitmap As Bitmap, Optional aLayerLevel As Integer = 0)
        ' ASState and multiRegions stay Nothing here.
        Layer = aLayer : ASI = aASI : Bitmap = aBitmap : LayerLevel = aLayerLevel
    End Sub

End Class
