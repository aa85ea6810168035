' Declares a local, type-embedded copy of the OLE Automation picture interface that exposes only
' its Handle at dispatch ID 0.
Imports Talratra.Testplan
Imports System.Reflection
Imports System.Runtime.InteropServices

Namespace Global.stdole
  <ComImport(), DefaultMember("Handle"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("7BF80981-BF32-101A-8BBB-00AA00300CAB"), TypeIdentifier()>
  Public Interface IPictureDisp
    <DispId(0)>
    ReadOnly Property Handle() As Integer
  End Interface
End Namespace
