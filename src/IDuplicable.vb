' Contract for objects whose duplicar returns a new IOperable.
Imports system.Runtime.Serialization 
Imports system.IO 
Imports Microsoft.VisualBasic
Imports System.Drawing.Image
Imports System.Windows.Forms
Imports DORSANIA.Dal 
Imports DORSANIA.Gui
Public Interface IDuplicable
    Function duplicar() As IOperable    
End Interface
