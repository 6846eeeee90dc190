<!DOCTYPE html>
<html><head><title>Error</title></head>
<body><h1>Error</h1><p>An error occurred; it has been written to the debug log.</p></body></html>
