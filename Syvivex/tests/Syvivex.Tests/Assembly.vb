' Windows Forms, serial ports and local servers: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
