' Sets the assembly version and declares the enumerations that the rest of the program uses to
' classify attributes, drawing objects, sort and maintenance choices, filter and export outcomes.
Imports System.Reflection

<Assembly: AssemblyVersion("3.3.5.0")>

Public Enum EnumAttributeNumberType
  AD = 0
  ID = 1
  L = 2
  R = 3
  RA = 4
  RZ = 5
  SW = 6
  W = 7
  Q = 8
  C = 9
  GT = 10
End Enum

Public Enum EnumAttributeType
  Variable = 0
  Attributive = 1
  Visual = 2
End Enum

Public Enum EnumDimensionPosition
  Left = 0
  Top = 1
  Right = 2
  Bottom = 3
End Enum

''' <summary>
''' Members start at 1, so an uninitialised variable of this type holds 0, which names no member.
''' </summary>
Public Enum EnumObjectType
  Free = 1
  Dimension = 2
  LeaderNote = 3
  DrawingNote = 4
  FeatureControlFrameRow = 5
  SurfaceTextureSymbol = 6
  Sketch = 7
  SketchedSymbol = 8
  TableCell = 9
  HoleThreadNote = 10
  ChamferNote = 11
End Enum

Public Enum EnumPatternMode
  Automatic = 1
  Expert = 2
End Enum

''' <summary>
''' Values run clockwise from Top, unlike EnumDimensionPosition where Left is 0, so casting a number
''' from one enum to the other changes the meaning.
''' </summary>
Public Enum EnumSortDirection
  Top = 0
  Right = 1
  Bottom = 2
  Left = 3
End Enum

Public Enum EnumMaintenanceAction
  ResetElement = 0
  ShowDebugWindow = 1
  ShowPatternTestWindow = 2
  UpgradeFile = 3
End Enum

''' <summary>
''' No explicit values, so Cancel, ContinueFilter and ContinueNoFilter are 0, 1 and 2.
''' </summary>
Public Enum EnumFilterDialogResult
  Cancel
  ContinueFilter
  ContinueNoFilter
End Enum

Public Enum EnumConditionType
  ValueCount = 1
  ContainsChar = 2
End Enum

Public Enum EnumValueType
  Text = 1
  Numeric = 2
End Enum

Public Enum EnumPropertySourceType
  Drawing
  PartAssembly
End Enum

Public Enum EnumExportErrorType
  [Error]
  [Warning]
End Enum

Public Enum EnumExportErrorCode
  UnexpectedError
  ChamferValueParser
  NoMatchingPattern
  MultipleMatchingPatterns
End Enum
