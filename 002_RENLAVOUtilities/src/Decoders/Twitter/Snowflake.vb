Namespace Decoders.Twitter
''' <summary>
''' Snowflake bit structure
''' Figure below shows the structure of snowflake-
'''             0                   2                   4   
''' 0 1 2 3 4 5 6 7 8 9 0 1 2 3 4 5 6 7 8 9 0 1 2 3 4 5 1  
''' |0|                   Timestamp                         |
''' |                                                        
''' |                                                        
''' |                            |   DC ID    | Worker ID   |
''' |                                               |  SC   |
''' 
''' 0 - first is kept as unused and kept as 0 for future use.
''' Timestamp - next 41 bits are used for timestamp.
''' DC ID - next 5 bits are used for identifying the DC (datacenter)
''' Worker ID - next 5 bits are used to identify unique machine ID in the particular DC.
''' SC - last 12 bits are used to identify the auto incrementing sequence in particular worker in the datacenter.
''' 
''' </summary>
Public Class Snowflake
	''' <summary>
	''' Id
	''' </summary>
	Private _id As Int64
	''' <summary>
	''' is valid Id flag
	''' </summary>
	Private _isValid As Boolean = True
	''' <summary>
	''' Millisecond
	''' </summary>
	Private _milliseconds As Int64
	''' <summary>
	''' Increacing number
	''' </summary>
	Private seqId As Int32
	''' <summary>
	''' Tweet Created date
	''' </summary>
	Private _timestamp As DateTime
	''' <summary>
	''' DC Id
	''' </summary>
	Private _datacenterId As Int32

	''' <summary>
	''' Processing node ID
	''' </summary>
	Private _workerId As Int32

	''' <summary>
	''' Public Constructor
	''' </summary>
	''' <param name="id">snowflake id</param>
	Public Sub New(id As Int64)
		ParseSnowflake(id)
	End Sub

	''' <summary>
	''' Gets the Id
	''' </summary>
	''' <value>gets original id value</value>
	Public ReadOnly Property Id() As Int64
		Get
			Return Me._id
		End Get
	End Property

	Public ReadOnly Property IsValid() As Boolean
		Get
			Return Me._isValid
		End Get
	End Property

	''' <summary>
	''' Gets the milliseconds part from Snowflake ID
	''' </summary>
	Public ReadOnly Property Milliseconds() As Int64
		Get
			Return Me._milliseconds
		End Get
	End Property

	''' <summary>
	''' Gets the sequence number incremented number from Snowflake ID.
	''' </summary>
	Public ReadOnly Property SequenceNumber() As Integer
		Get
			Return Me.seqId
		End Get
	End Property

	''' <summary>
	''' Gets the original created date from Snowflake Id.
	''' </summary>
	Public ReadOnly Property Timestamp() As DateTime
		Get
			Return Me._timestamp
		End Get
	End Property

	''' <summary>
	''' Gets the processing node ID number.
	''' </summary>
	Public ReadOnly Property WorkerId() As Integer
		Get
			Return Me._workerId
		End Get
	End Property

	''' <summary>
	''' Gets the DC Id
	''' </summary>
	Public ReadOnly Property DataCenterId() As Integer
		Get
			Return Me._datacenterId
		End Get
	End Property

	''' <summary>
	''' Parse the snowflake id and split information such as timestamp, DC Id, Worker Id and sequence number.
	''' </summary>
	''' <param name="snowflakeId">ID of the snowflake parse.</param>
	Private Sub ParseSnowflake(snowflakeId As Long)
		Try
			Me._id = snowflakeId
			' The mask keeps bits 22 to 62, so the sign bit is dropped and the result is never
			' negative. For example, id 4194304 (1 << 22) gives 1 millisecond.
			Me._milliseconds = (snowflakeId And 9223372036850581504L) >> 22
			Me._datacenterId = CInt((snowflakeId And 4063232L) >> 17)
			Me._workerId = CInt((snowflakeId And 126976L) >> 12)
			' The low 12 bits hold the sequence number, from 0 to 4095.
			Me.seqId = CInt(snowflakeId And 4095L)
			' Fields set before this line keep their values if the conversion throws.
			Me._timestamp = milliSecondToDateTime(_milliseconds)
		Catch ex As Exception

			' Any exception in parsing is absorbed; callers must check IsValid instead of
			' catching.
			Me._isValid = False
		End Try
	End Sub

	''' <summary>
	''' converts milliseconds to date timestamp
	''' </summary>
	Private Function milliSecondToDateTime(millisecond As Long) As DateTime
		' Added so the call gets Unix milliseconds; for example, 1 millisecond becomes
		' 1288834974658.
		Const twitterEpoch As Long = 1288834974657
		Return DateConverter.FromUnixMilliseconds(millisecond + twitterEpoch)
	End Function
End Class
End Namespace
