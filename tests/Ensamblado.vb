' The tests share Console.Out, which the stand-ins write to, and Windows Forms: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
