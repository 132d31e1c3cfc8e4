// Scripts of the panorama pages (Pan.htm, PanEn.htm, Pan360.htm, Pan360En.htm): the picture
// scrolls to and fro, or round for a 360 degrees panorama, and stops while the mouse is on it.
var panStep = 1, panTimer = null, panRound = false;

function startPanorama(width, height) {
  var box = document.getElementById('panorama');
  box.onmouseover = function () { clearInterval(panTimer); };
  box.onmouseout = function () { panTimer = setInterval(movePanorama, 30); };
  panTimer = setInterval(movePanorama, 30);
}

function startPanorama360(width, height) {
  panRound = true;
  var img = document.getElementById('panimg');
  img.parentNode.appendChild(img.cloneNode(false));
  startPanorama(width, height);
}

function movePanorama() {
  var box = document.getElementById('panorama');
  var img = document.getElementById('panimg');
  box.scrollLeft += panStep;
  if (panRound) {
    if (box.scrollLeft >= img.width) box.scrollLeft -= img.width;
  } else if (box.scrollLeft <= 0 || box.scrollLeft + box.clientWidth >= img.width) {
    panStep = -panStep;
  }
}

// Closes the page of one slide: back to the slide show page (closePage, set by the page).
function closeSlide() {
  window.location = closePage;
}
