Namespace Common
''' <summary>
''' Common contract for controller drivers. Addresses and values travel as strings, and reads return
''' text. The id returned by Subscribe is the key for Unsubscribe.
''' </summary>
Public Interface IComComponent
    ''' <summary>
    ''' Adds a subscription for a memory area.
    ''' </summary>
    ''' <param name="plcAddress">The memory area to subscribe for data.</param>
    ''' <param name="numberOfElements">The number of sequential memory elements to read in one read instruction.</param>
    ''' <param name="pollRate">The amount of time (in milliseconds) between read instructions.</param>
    ''' <param name="callback">The handler for when the data arrives.</param>
    ''' <returns>A unique identifier for the subscription.</returns>
    Function Subscribe(plcAddress As String, numberOfElements As Short, pollRate As Integer, callback As EventHandler(Of PlcComEventArgs)) As Integer

    ''' <summary>
    ''' Removes a subscription from the list.
    ''' </summary>
    ''' <param name="id">The unique identifier for the subscription (returned with the Subscribe method).</param>
    Function Unsubscribe(id As Integer) As Integer

    ''' <summary>
    ''' Reads a single memory element.
    ''' </summary>
    ''' <param name="startAddress">The memory address to read from.</param>
    ''' <returns>The data read.</returns>
    Function ReadAny(startAddress As String) As String

    ''' <summary>
    ''' Reads a range of sequential memory elements.
    ''' </summary>
    ''' <param name="startAddress">The memory address to read from.</param>
    ''' <param name="numberOfElements">The amount of sequential memory elements to read.</param>
    ''' <returns>The data read.</returns>
    Function ReadAny(startAddress As String, numberOfElements As Integer) As String()

    ''' <summary>
    ''' Writes a piece data to a memory location.
    ''' </summary>
    ''' <param name="startAddress">The memory address to write to.</param>
    ''' <param name="dataToWrite">The data to write.</param>
    ''' <returns>A standard response code.</returns>
    Function WriteData(startAddress As String, dataToWrite As String) As String

    ''' <summary>
    ''' Disables all subscriptions.
    ''' </summary>
    ''' <value><c>True</c> to disable subscriptions; otherwise, <c>False</c>.</value>
    Property DisableSubscriptions As Boolean
End Interface
End Namespace
