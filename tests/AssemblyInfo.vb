' Las pruebas abren formularios y cuadros modales: se ejecutan de una en una.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
