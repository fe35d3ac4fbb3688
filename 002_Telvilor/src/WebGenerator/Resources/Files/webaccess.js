// Page script of the web access pages: sends the controls' commands to the controller at ip:port
// (ethernetConfig.js) and shows the reply in the page's status line.
function showStatus(text) {
    var s = document.getElementById('status');
    if (s) s.innerHTML = text;
}

function sendCommand(cmd, onReply) {
    showStatus(cmd);
    if (window.top.preview) return;
    var r = new XMLHttpRequest();
    r.open('GET', 'http://' + ip + ':' + port + '/?' + encodeURIComponent(cmd), true);
    r.onload = function () { showStatus(r.responseText); if (onReply) onReply(r.responseText); };
    r.onerror = function () { showStatus('No connection to ' + ip + ':' + port); };
    r.send();
}

function sendBTNClick(slave, num) { sendCommand('#BTN ' + slave + ',' + num); }
function sendAVClick(slave, num) { sendCommand('#AVBTN ' + slave + ',' + num); }
function sendPortCommand(port, name) { if (port) sendCommand('#PCMD ' + port + ',' + name); }
function runMacro(name) { sendCommand('#MACRO ' + name); }

// Sliders, knobs and check boxes send "#<FUNCTION> <value>"; a knob lights its share of its LEDs.
function setValue(name, value, id) {
    sendCommand('#' + name + ' ' + value);
    if (!id) return;
    var input = document.getElementById(id).getElementsByTagName('input')[0];
    var leds = document.querySelectorAll('[data-parent="' + id + '"]');
    var on = Math.round((value - input.min) / ((input.max - input.min) || 1) * leds.length);
    for (var i = 0; i < leds.length; i++)
        leds[i].style.background = leds[i].getAttribute(i < on ? 'data-on' : 'data-off');
}

function switchPower(el, port, onCommand, offCommand) {
    if (!port) return;
    var on = el.getAttribute('data-on') != '1';
    el.setAttribute('data-on', on ? '1' : '0');
    sendPortCommand(port, on ? onCommand : offCommand);
}

function showPortReply(port, suffix, text) {
    var e = document.getElementById(port.split(':').join('_') + suffix);
    if (e) e.innerHTML = text;
}
function getPowerStatus(port) { sendCommand('#PWR? ' + port, function (r) { showPortReply(port, 'power', r); }); }
function getMaxLampLife(port) { sendCommand('#LAMP? ' + port, function (r) { showPortReply(port, 'lamp', r); }); }

function getSlaveID(id) { document.getElementById('slaveId' + id).value = parseInt(id, 10); }
function setSlaveID(id) { sendCommand('#SLID ' + id + ',' + document.getElementById('slaveId' + id).value); }

function login() {
    sendCommand('#LOGIN ' + document.getElementById('password').value, function (r) {
        if (r.indexOf('OK') >= 0) location.href = 'master.htm'; else showStatus('Wrong password');
    });
}

var DAYS = ['Sunday', 'Monday', 'Tuesday', 'Wednesday', 'Thursday', 'Friday', 'Saturday'];
function getMN(name, user) { return { name: name, user: user }; }

function initScheduler(macros, mondayFirst) {
    var first = mondayFirst ? 1 : 0, i;
    var macro = document.getElementById('macro'), day = document.getElementById('day'), cal = document.getElementById('calendar');
    for (i = 0; i < macros.length; i++) macro.add(new Option(macros[i].user, macros[i].name));
    if (day) for (i = 0; i < 7; i++) day.add(new Option(DAYS[(i + first) % 7]));
    if (!cal) return;
    var now = new Date(), skip = (new Date(now.getFullYear(), now.getMonth(), 1).getDay() + 7 - first) % 7;
    var days = new Date(now.getFullYear(), now.getMonth() + 1, 0).getDate(), html = '<tr>';
    for (i = 0; i < 7; i++) html += '<th>' + DAYS[(i + first) % 7].substr(0, 3) + '</th>';
    html += '</tr><tr>';
    for (i = 0; i < skip; i++) html += '<td></td>';
    for (i = 1; i <= days; i++)
        html += '<td onclick="document.getElementById(\'dayOfMonth\').value = ' + i + '">' + i + '</td>' + ((skip + i) % 7 ? '' : '</tr><tr>');
    cal.innerHTML = html + '</tr>';
}

function schedule(kind, dayField) {
    sendCommand('#SCHED ' + kind + ',' + document.getElementById('macro').value + ',' +
        document.getElementById(dayField).value + ',' + document.getElementById('time').value);
}
