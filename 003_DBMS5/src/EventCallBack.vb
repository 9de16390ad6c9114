''' <summary>
''' Channel event callbacks; EventCallBackEx also passes an integer of event data.
''' </summary>
Public Delegate Sub EventCallBack(ByVal ChannelNo As Integer, ByVal EventNumber As Integer)
Public Delegate Sub EventCallBackEx(ByVal ChannelNo As Integer, ByVal EventNumber As Integer, ByVal EventData As Integer)
