<!DOCTYPE html>
<html><head><title>Not a Security Administrator</title></head>
<body><h1>Not a Security Administrator</h1><p>You do not hold the security administrator role needed for this page.</p></body></html>
