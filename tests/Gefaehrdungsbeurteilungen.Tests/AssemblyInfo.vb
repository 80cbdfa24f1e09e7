' Die Tests teilen sich den globalen Zustand der Gefährdungsbeurteilung (GefBUZeile, GefGlobales) und
' öffnen Fenster: sie laufen nacheinander.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
