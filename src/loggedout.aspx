<%@ Page Language="VB" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head>
    <title>Logged out</title>
</head>
<body>
    <p>You are logged out.</p>
</body>
</html>
