''' <summary>
''' This class is used to add values to a buffer one at a time and calculate the average.
''' </summary>
''' <remarks>Commonly use to average out the RPM data to stabilize the output. Each time a new value is entered into the buffer, it is overwritten by the next new value. By having a buffer, the average value can be calculated after a new data point is input.</remarks>
Public Class DataBuffer
    'Holds # sample size
    Const MaxAverageBufferSize As Byte = 255
    'holds current value
    Private StorePointer As Byte
    'holds all average values
    Private Buffer As Double()
    'Holds buffer size
    Private BufferSize As Byte
    'Used to determine if the first value added
    Private FirstValue As Boolean = True

    ''' <summary>
    ''' Creates class and initializes the buffer with a sample size of 255.
    ''' </summary>
    ''' <remarks>Can also be defined as a different size</remarks>
    Public Sub New()
        'Initialize averaging buffer
        ReDim Buffer(MaxAverageBufferSize)
        StorePointer = 0
        BufferSize = MaxAverageBufferSize
    End Sub

    ''' <summary>
    ''' Creates class and initializes the buffer with a sample size of SampleSize
    ''' </summary>
    ''' <param name="SampleSize"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal SampleSize As Double)
        'Initialize averaging buffer
        ReDim Buffer(SampleSize)
        StorePointer = 0
        BufferSize = SampleSize
    End Sub

    ''' <summary>
    ''' Add Values to the averaging buffer
    ''' </summary>
    ''' <param name="value">Current input value</param>
    ''' <remarks>LCD math always returns an interger value, which is 4 times less that the real RPM reading. The Windows drivers return what appears to be the real RPM's for each value</remarks>
    Public Sub AddValue(ByVal value As Double)
        'add value to storagepointer
        Buffer(StorePointer) = value

        If FirstValue Then
            'Assume the last reading is like the first reading
            'then average shoud be the same from the start
            For i As Integer = 1 To Buffer.Length - 1
                Buffer(i) = value
                FirstValue = False
            Next
        End If

        'Increment the store pointer
        If StorePointer < BufferSize Then
            StorePointer += 1
        Else
            StorePointer = 0
        End If
    End Sub

    ''' <summary>
    ''' Clears the buffer, set all values to 0
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearBuffer()
        For i As Integer = 0 To Buffer.Length - 1
            Buffer(i) = 0
        Next
    End Sub

    ''' <summary>
    ''' Return average value of the buffer.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetAverage() As Double
        Dim temp As Double = 0

        'Sum all values in buffer
        For i As Integer = 0 To Buffer.Length - 1
            temp += Buffer(i)
        Next

        'Return buffer average
        Return temp / (Buffer.Length)
    End Function
End Class
