// The date picker that DateBox opens: showCalendarControl(textbox) shows a month under the
// text box; choosing a day writes it there as yyyy-mm-dd.
var calendarControl = null;

function showCalendarControl(textbox) {
    var shown = new Date(textbox.value.replace(/-/g, "/"));
    if (isNaN(shown.getTime())) shown = new Date();
    if (calendarControl == null) {
        calendarControl = document.createElement("div");
        calendarControl.className = "calendarControl";
        document.body.appendChild(calendarControl);
    }
    var position = textbox.getBoundingClientRect();
    calendarControl.style.left = (position.left + window.pageXOffset) + "px";
    calendarControl.style.top = (position.bottom + window.pageYOffset) + "px";
    calendarControl.style.display = "block";
    drawCalendarMonth(textbox, shown.getFullYear(), shown.getMonth());
}

function hideCalendarControl() {
    if (calendarControl != null) calendarControl.style.display = "none";
}

function drawCalendarMonth(textbox, year, month) {
    var names = ["January", "February", "March", "April", "May", "June", "July", "August",
        "September", "October", "November", "December"];
    var html = "<table><tr><th><a href='#' class='calendarMove' data-step='-1'>&lt;</a></th>" +
        "<th colspan='5'>" + names[month] + " " + year + "</th>" +
        "<th><a href='#' class='calendarMove' data-step='1'>&gt;</a></th></tr>" +
        "<tr><th>Mo</th><th>Tu</th><th>We</th><th>Th</th><th>Fr</th><th>Sa</th><th>Su</th></tr><tr>";
    var first = (new Date(year, month, 1).getDay() + 6) % 7;
    var days = new Date(year, month + 1, 0).getDate();
    for (var i = 0; i < first; i++) html += "<td></td>";
    for (var day = 1; day <= days; day++) {
        html += "<td><a href='#' class='calendarDay' data-day='" + day + "'>" + day + "</a></td>";
        if ((first + day) % 7 == 0 && day < days) html += "</tr><tr>";
    }
    calendarControl.innerHTML = html + "</tr></table>";
    var links = calendarControl.getElementsByTagName("a");
    for (var j = 0; j < links.length; j++) {
        links[j].onclick = function () {
            if (this.className == "calendarMove") {
                // Through a Date, so that stepping past December or January changes the year.
                var moved = new Date(year, month + parseInt(this.getAttribute("data-step"), 10), 1);
                drawCalendarMonth(textbox, moved.getFullYear(), moved.getMonth());
                return false;
            }
            var chosen = new Date(year, month, parseInt(this.getAttribute("data-day"), 10));
            var pad = function (n) { return (n < 10 ? "0" : "") + n; };
            textbox.value = chosen.getFullYear() + "-" + pad(chosen.getMonth() + 1) + "-" + pad(chosen.getDate());
            hideCalendarControl();
            return false;
        };
    }
}
