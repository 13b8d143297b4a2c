''' <summary>
''' A form that takes the program off line when connecting or subscribing to the live updates
''' server fails (the Subscribe* methods of mGeneral.LoginUIAndRedisChannels.vb call it on the form that asked).
''' </summary>
Public Interface IConnectionManager

    Sub GoOffLine()

End Interface
