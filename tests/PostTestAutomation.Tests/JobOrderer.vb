Imports Xunit.Abstractions
Imports Xunit.Sdk

''' <summary>
''' Runs the jobs in the order of their names, as a user would: output is generated before it is
''' copied to the baseline and compared.
''' </summary>
Public Class JobOrderer
    Implements ITestCaseOrderer

    Public Function OrderTestCases(Of TTestCase As ITestCase)(testCases As IEnumerable(Of TTestCase)) As IEnumerable(Of TTestCase) Implements ITestCaseOrderer.OrderTestCases
        Return testCases.OrderBy(Function(testCase) testCase.TestMethod.Method.Name, StringComparer.Ordinal)
    End Function

End Class
