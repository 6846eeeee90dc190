<!DOCTYPE html>
<html><head><title>Active Directory Error</title></head>
<body><h1>Active Directory Error</h1><p>The portal could not query the Active Directory domain; the error has been written to the debug log.</p></body></html>
