Imports Xunit

' The add-in and the Designer keep their state in shared fields and drive windows: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
