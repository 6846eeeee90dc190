<!DOCTYPE html>
<html><head><title>Record Not Found</title></head>
<body><h1>Record Not Found</h1><p>No Active Directory domains have been added to the portal yet.</p></body></html>
