''' <summary>
''' Something that sorts its data into buckets for fast lookup.
''' </summary>
Public Interface IBucket
    Sub BucketRoutine()
End Interface
