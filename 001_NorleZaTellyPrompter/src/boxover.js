// Tooltips: an element whose title reads "header=[...] body=[...]" shows a box with that header
// and body while the mouse is over it.
var boxoverBox = null;
function boxoverPart(text, name) {
	var header = text.indexOf("header=["), body = text.indexOf("] body=[");
	if (header == -1 || body == -1) return "";
	if (name == "header") return text.substring(header + 8, body);
	return text.substring(body + 8, text.lastIndexOf("]"));
}
function boxoverShow(e) {
	e = e || window.event;
	var el = e.target || e.srcElement;
	while (el && !(el.getAttribute && (el.getAttribute("title") || el.boxoverTitle))) el = el.parentNode;
	if (!el) return;
	if (el.getAttribute("title")) { el.boxoverTitle = el.getAttribute("title"); el.removeAttribute("title"); }
	if (!boxoverBox) {
		boxoverBox = document.createElement("div");
		boxoverBox.style.cssText = "position: absolute; z-index: 30; width: 250px; border: 1px solid #666; background-color: #ffffe1; padding: 2px;";
		document.body.appendChild(boxoverBox);
	}
	boxoverBox.innerHTML = "<div>" + boxoverPart(el.boxoverTitle, "header") + "</div><div>" + boxoverPart(el.boxoverTitle, "body") + "</div>";
	boxoverBox.style.left = (e.clientX + document.body.scrollLeft + 10) + "px";
	boxoverBox.style.top = (e.clientY + document.body.scrollTop + 10) + "px";
	boxoverBox.style.display = "block";
}
function boxoverHide() {
	if (boxoverBox) boxoverBox.style.display = "none";
}
if (document.addEventListener) {
	document.addEventListener("mouseover", boxoverShow, false);
	document.addEventListener("mouseout", boxoverHide, false);
} else {
	document.attachEvent("onmouseover", boxoverShow);
	document.attachEvent("onmouseout", boxoverHide);
}
