<!DOCTYPE html>
<html><head><title>Sign-in Required</title></head>
<body><h1>Sign-in Required</h1><p>You need to be signed in to Windows to use the portal.</p></body></html>
