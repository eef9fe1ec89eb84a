// The contents tree of the compiled HTML handbook (left.html). The handbook writes it as calls:
// foldersTree = gFld(text, page), insFld(parent, gFld(...)) for headings and
// insDoc(parent, gLnk("R", text, page)) for policies; initializeDocument() then draws it as
// nested lists whose links open in the frame named "right" of default.html. Clicking a folder
// also opens or closes its branch.
var foldersTree;

function gFld(text, link) {
	return { text: text, link: link, target: "R", children: [] };
}

function gLnk(target, text, link) {
	return { text: text, link: link, target: target };
}

function insFld(parent, folder) {
	parent.children.push(folder);
	return folder;
}

function insDoc(parent, doc) {
	parent.children.push(doc);
	return doc;
}

function frameOf(target) {
	return target == "B" ? "_blank" : target == "T" ? "_top" : "right";
}

function drawNode(node, open) {
	var html = '<li><a href="' + node.link + '" target="' + frameOf(node.target) + '"';
	if (node.children) html += ' onclick="toggleFolder(this)"';
	html += '>' + node.text + '</a>';
	if (node.children && node.children.length > 0) {
		html += '<ul style="list-style:none' + (open ? '' : '; display:none') + '">';
		for (var i = 0; i < node.children.length; i++) html += drawNode(node.children[i], STARTALLOPEN == 1);
		html += '</ul>';
	}
	return html + '</li>';
}

function toggleFolder(link) {
	var list = link.parentNode.getElementsByTagName("ul")[0];
	if (list) list.style.display = list.style.display == "none" ? "" : "none";
}

function initializeDocument() {
	document.write('<ul style="list-style:none; padding-left:12px">' + drawNode(foldersTree, true) + '</ul>');
}
