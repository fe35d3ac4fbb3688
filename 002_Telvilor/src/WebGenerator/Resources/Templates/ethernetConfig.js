var ip = "%IP%";
var port = "%PORT%";
