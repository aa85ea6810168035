Imports Talratra.Testplan.Common

Namespace Talratra.Testplan.Common.TestStep
Public Interface ITestStepControl
    ''' <summary>
    ''' All three properties are read-only here, so the implementing control alone decides the
    ''' validation outcome, scroll height and change flag.
    ''' </summary>
    ReadOnly Property ValidatorResult As ValidatorResult
    ReadOnly Property AutoScrollHeight As Integer
    ReadOnly Property DataChanged As Boolean

    ''' <summary>
    ''' Display, reset and save each receive the test step to work on as a TestStepBase.
    ''' </summary>
    Sub DisplayData(CurrentTestStep As TestStepBase)
    Sub ResetData(InitialTestStep As TestStepBase)
    Sub SaveData(CurrentTestStep As TestStepBase)
End Interface
End Namespace
