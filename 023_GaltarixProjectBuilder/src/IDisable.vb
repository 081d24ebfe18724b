''' <summary>
'''  Interface for Disabling and Enabling;
''' it can be used to disable and enable 
''' anything from a tool bar, a group of 
''' buttons, to a tab in a property sheet.
''' Basically if you wish to disable and enable 
''' something as a whole, implement this interface
''' and call it in the IDisable() sub/function in 
''' the container controlling its state.
''' </summary>
Friend Interface IDisable
    ''' <summary>
    ''' Enables a disabled object
    ''' </summary>
    Sub Enable()
    ''' <summary>
    ''' Disables an object
    ''' </summary>
    Sub Disable()
End Interface
