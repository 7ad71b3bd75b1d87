Imports System.Runtime.CompilerServices

' The tests run the program's own code inside the test process (tests/MyMediaViewer).
<Assembly: InternalsVisibleTo("EazyFlixPix.Tests")>
