<!DOCTYPE html>
<html><head><title>Users</title></head>
<body><h1>Users</h1><p>The password reset portal's users.</p></body></html>
